' Exposes an event record's fields to bound views. Each field property reads from ItemModel when
' one is loaded, otherwise from LKEventViewModel by column name, and returns placeholder values in
' design mode. Writes go only to ItemModel: each setter keeps the old value, lets
' ChangePropertyValue apply the new one, raises change notifications when it reports a change, and
' then records the edit through PropertyModified. Each field also has label, tooltip and
' visibility properties that first ask user-code hooks and then fall back to language-string
' defaults or view-mode rules. Coded fields add a _Formatted property that turns stored codes into
' display text and is re-notified whenever the code changes.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class EventViewModel
  Implements IPupilActivityParentViewModel
  Implements IActivityServiceViewModel

  <VSEditor("tblEvent", "EventDsc", MaxLength:=100)>
  Public Property EventDsc As String
    Get
      ' The read order is fixed: a design-mode placeholder first, then the loaded ItemModel, then
      ' the lookup view model by column name. With neither source the getter yields Nothing.
      If Bootstrapper.IsDesignMode Then Return "(EventDsc Value)"
      If ItemModel IsNot Nothing Then Return ItemModel.EventDsc
      If LKEventViewModel IsNot Nothing Then Return LKEventViewModel.GetValue(Of String)("EventDsc")
      Return Nothing
    End Get
    Set(ByVal value As String)
      ' A Nothing assignment is dropped instead of clearing the field, so binding a null never
      ' erases stored text. An empty string still goes through.
      If value Is Nothing Then Exit Property
      ' Without an ItemModel the shown value comes from the lookup source, which is only read
      ' here, so there is nowhere to write and the assignment is ignored.
      If ItemModel Is Nothing Then Exit Property
      ' The old value must be captured before ChangePropertyValue runs, because afterwards the
      ' model already holds the new text and PropertyModified would get the wrong original.
      Dim OldValue As String = ItemModel.EventDsc
      ' PropertyChanged is raised only when ChangePropertyValue reports a change, so setting the
      ' same text twice sends no notification.
      If ChangePropertyValue(ItemModel.EventDsc, value, "EventDsc") Then RaisePropertyChanged("EventDsc")
      ' PropertyModified runs even when nothing changed, and receives the field name, the value
      ' from before the call, and True.
      PropertyModified("EventDsc", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property EventDsc_Label As String
    Get
      Dim Result As String = ""
      ' When UserGetLabelDsc returns True, its Result wins even if it is empty. Only on False does
      ' the language lookup run, keyed by the field name and with the English text as fallback.
      If UserGetLabelDsc("EventDsc", Result) Then Return Result
      Return XperiosLanguage.GetLanguageString("EventDsc", "Event")
    End Get
  End Property
  Public ReadOnly Property EventDsc_Visible As Boolean
    Get
      ' A user-code answer of Hide or Show overrides everything. Only Notspecified falls through
      ' to the view-mode rule, and any other enum value ends at the final Return False.
      Select Case UserCodeCheckVisibility("EventDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.Card
              ' In Card view an empty field is hidden. VB string equality treats Nothing as equal
              ' to "", so a missing description also hides, while "x" shows.
              If EventDsc = "" Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
  Public ReadOnly Property EventDsc_ToolTip As String
    Get
      Dim Result As String = UserDefinedToolTip("EventDsc")
      ' VB compares Nothing as equal to "", so both a null and an empty user tooltip fall back to
      ' the language string keyed by the field name plus _ToolTip.
      If Result = "" Then Return XperiosLanguage.GetLanguageString("EventDsc_ToolTip", "Enter Event")
      Return Result
    End Get
  End Property

  <VSEditor("tblEvent", "EventID")>
  Public Property EventID As Guid
    Get
      If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then Return ItemModel.EventID
      ' The lookup source holds the identifier under the column name ID, so the key here differs
      ' from the property name.
      If LKEventViewModel IsNot Nothing Then Return LKEventViewModel.GetValue(Of Guid)("ID")
      Return Nothing
    End Get
    Set(ByVal value As Guid)
      ' Guid is a value type, so there is no null check; only a missing ItemModel stops the write.
      If ItemModel Is Nothing Then Exit Property
      Dim OldValue As Guid = ItemModel.EventID
      If ChangePropertyValue(ItemModel.EventID, value, "EventID") Then RaisePropertyChanged("EventID")
      PropertyModified("EventID", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property EventID_Label As String
    Get
      Dim Result As String = ""
      If UserGetLabelDsc("EventID", Result) Then Return Result
      Return XperiosLanguage.GetLanguageString("EventID", "Event ID")
    End Get
  End Property
  Public ReadOnly Property EventID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Unlike the text fields, the ID has no Card-view rule: when user code leaves it
          ' unspecified, it is visible in every view mode.
          Select Case ViewMode
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
  Public ReadOnly Property EventID_ToolTip As String
    Get
      Dim Result As String = UserDefinedToolTip("EventID")
      If Result = "" Then Return XperiosLanguage.GetLanguageString("EventID_ToolTip", "Enter Event ID")
      Return Result
    End Get
  End Property

  Public ReadOnly Property EventStatus_Formatted As String
    Get
      Dim ListVal As String = ""
      ' A user hook may supply the display text first, and ListVal is used only when the hook
      ' returns True.
      If UserGetFormattedValue("EventStatus", ListVal) Then Return ListVal
      ' Nothing is handled here, so the Select below compares only real codes.
      If EventStatus Is Nothing Then Return ""
      ' Each one-letter code maps to an English name; for example "L" becomes "Live". Unknown
      ' codes, including "", format as "" instead of failing. These texts do not go through the
      ' language lookup.
      Select Case EventStatus
        Case "C" : Return "Cancelled"
        Case "L" : Return "Live"
        Case "P" : Return "Pending"
        Case Else
          Return ""
      End Select
    End Get
  End Property
  <VSEditor("tblEvent", "EventStatus", MaxLength:=1)>
  Public Property EventStatus As String
    Get
      ' Design mode returns a valid code, so the designer shows "Cancelled" as the formatted text.
      If Bootstrapper.IsDesignMode Then Return "C"
      If ItemModel IsNot Nothing Then Return ItemModel.EventStatus
      If LKEventViewModel IsNot Nothing Then Return LKEventViewModel.GetValue(Of String)("EventStatus")
      Return Nothing
    End Get
    Set(ByVal value As String)
      If value Is Nothing Then Exit Property
      If ItemModel Is Nothing Then Exit Property
      Dim OldValue As String = ItemModel.EventStatus
      ' EventStatus_Formatted is derived from this value, so it is notified together with it.
      ' Without the second notification, bound display text would keep showing the previous
      ' status.
      If ChangePropertyValue(ItemModel.EventStatus, value, "EventStatus") Then
        RaisePropertyChanged("EventStatus")
        RaisePropertyChanged("EventStatus_Formatted")
      End If
      PropertyModified("EventStatus", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property EventStatus_Label As String
    Get
      Dim Result As String = ""
      If UserGetLabelDsc("EventStatus", Result) Then Return Result
      Return XperiosLanguage.GetLanguageString("EventStatus", "Event Status")
    End Get
  End Property
  Public ReadOnly Property EventStatus_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventStatus")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.Card
              ' Same Card rule as the text fields: a status that is Nothing or "" hides the field.
              If EventStatus = "" Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
  Public ReadOnly Property EventStatus_Cancelled_Visible As Boolean
    Get
      ' Each status option has its own visibility key, made of the field name plus the option
      ' name, so user code can hide single choices such as Cancelled. Unless user code says
      ' otherwise, every option is shown in every view mode.
      Select Case UserCodeCheckVisibility("EventStatus_Cancelled")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select

      Return False
    End Get
  End Property
  Public ReadOnly Property EventStatus_Live_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventStatus_Live")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select

      Return False
    End Get
  End Property
  Public ReadOnly Property EventStatus_Pending_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventStatus_Pending")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select

      Return False
    End Get
  End Property
  Public ReadOnly Property EventStatus_ToolTip As String
    Get
      Dim Result As String = UserDefinedToolTip("EventStatus")
      If Result = "" Then Return XperiosLanguage.GetLanguageString("EventStatus_ToolTip", "Enter Event Status")
      Return Result
    End Get
  End Property

  <VSEditor("tblEvent", "EvidenceDsc", MaxLength:=10000)>
  Public Property EvidenceDsc As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(EvidenceDsc Value)"
      If ItemModel IsNot Nothing Then Return ItemModel.EvidenceDsc
      If LKEventViewModel IsNot Nothing Then Return LKEventViewModel.GetValue(Of String)("EvidenceDsc")
      Return Nothing
    End Get
    Set(ByVal value As String)
      ' Same write guards as the other text fields: a null value or a missing ItemModel leaves the
      ' model untouched.
      If value Is Nothing Then Exit Property
      If ItemModel Is Nothing Then Exit Property
      Dim OldValue As String = ItemModel.EvidenceDsc
      If ChangePropertyValue(ItemModel.EvidenceDsc, value, "EvidenceDsc") Then RaisePropertyChanged("EvidenceDsc")
      PropertyModified("EvidenceDsc", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property EvidenceDsc_Label As String
    Get
      Dim Result As String = ""
      If UserGetLabelDsc("EvidenceDsc", Result) Then Return Result
      Return XperiosLanguage.GetLanguageString("EvidenceDsc", "Evidence")
    End Get
  End Property
  Public ReadOnly Property EvidenceDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EvidenceDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.Card
              ' A blank or Nothing evidence text hides the field in Card view, because Nothing =
              ' "" is True in VB.
              If EvidenceDsc = "" Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
  Public ReadOnly Property EvidenceDsc_ToolTip As String
    Get
      Dim Result As String = UserDefinedToolTip("EvidenceDsc")
      If Result = "" Then Return XperiosLanguage.GetLanguageString("EvidenceDsc_ToolTip", "Enter Evidence")
      Return Result
    End Get
  End Property

  Public ReadOnly Property EvidenceRequired_Formatted As String
    Get
      Dim ListVal As String = ""
      If UserGetFormattedValue("EvidenceRequired", ListVal) Then Return ListVal
      ' When EvidenceRequired is Nothing, no Case matches because comparing a null Integer? gives
      ' Nothing, so the result falls to Case Else as "". A value of 1 formats as "With
      ' Application".
      Select Case EvidenceRequired
        Case 0 : Return "Not Required"
        Case 1 : Return "With Application"
        Case 2 : Return "After Application"
        Case Else
          Return ""
      End Select
    End Get
  End Property
  <VSEditor("tblEvent", "EvidenceRequired")>
  Public Property EvidenceRequired As Integer?
    Get
      ' The design-mode value 0 formats as "Not Required".
      If Bootstrapper.IsDesignMode Then Return 0
      If ItemModel IsNot Nothing Then Return ItemModel.EvidenceRequired
      If LKEventViewModel IsNot Nothing Then Return LKEventViewModel.GetValue(Of Integer?)("EvidenceRequired")
      ' With no model and no lookup source the getter reports 0, not Nothing. Only a Nothing
      ' stored in the model or lookup row reaches callers as null.
      Return 0
    End Get
    Set(ByVal value As Integer?)
      ' This null check means value.Value below cannot throw. A null assignment is ignored instead
      ' of clearing the model.
      If value Is Nothing Then Exit Property
      If ItemModel Is Nothing Then Exit Property
      ' OldValue stays Integer?, so a model value that was null reaches PropertyModified as null.
      Dim OldValue As Integer? = ItemModel.EvidenceRequired
      ' The value is unwrapped before it is handed to ChangePropertyValue, while the notification
      ' pair below keeps EvidenceRequired_Formatted in step with the code.
      If ChangePropertyValue(ItemModel.EvidenceRequired, value.Value, "EvidenceRequired") Then
        RaisePropertyChanged("EvidenceRequired")
        RaisePropertyChanged("EvidenceRequired_Formatted")
      End If
      PropertyModified("EvidenceRequired", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property EvidenceRequired_Label As String
    Get
      Dim Result As String = ""
      If UserGetLabelDsc("EvidenceRequired", Result) Then Return Result
      Return XperiosLanguage.GetLanguageString("EvidenceRequired", "Evidence Required")
    End Get
  End Property
  Public ReadOnly Property EvidenceRequired_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EvidenceRequired")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.Card
              ' If the stored value is Nothing, then Nothing = 0 yields Nothing, which If treats
              ' as False, so the field is shown. Only an explicit 0 hides it in Card view.
              If EvidenceRequired = 0 Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
  Public ReadOnly Property EvidenceRequired_No_Visible As Boolean
    Get
      ' The option keys use the names No, WithApplication and AfterApplication, not the formatted
      ' texts. A Hide answer from user code is the only way to suppress a choice.
      Select Case UserCodeCheckVisibility("EvidenceRequired_No")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select

      Return False
    End Get
  End Property
  Public ReadOnly Property EvidenceRequired_WithApplication_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EvidenceRequired_WithApplication")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select

      Return False
    End Get
  End Property
  Public ReadOnly Property EvidenceRequired_AfterApplication_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EvidenceRequired_AfterApplication")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select

      Return False
    End Get
  End Property
  Public ReadOnly Property EvidenceRequired_ToolTip As String
    Get
      Dim Result As String = UserDefinedToolTip("EvidenceRequired")
      If Result = "" Then Return XperiosLanguage.GetLanguageString("EvidenceRequired_ToolTip", "Enter Evidence Required")
      Return Result
    End Get
  End Property

  <VSEditor("tblEvent", "ExperienceQuestion", MaxLength:=256)>
  Public Property ExperienceQuestion As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(ExperienceQuestion Value)"
      If ItemModel IsNot Nothing Then Return ItemModel.ExperienceQuestion
      If LKEventViewModel IsNot Nothing Then Return LKEventViewModel.GetValue(Of String)("ExperienceQuestion")
      Return Nothing
    End Get
    Set(ByVal value As String)
      If value Is Nothing Then Exit Property
      If ItemModel Is Nothing Then Exit Property
      Dim OldValue As String = ItemModel.ExperienceQuestion
      ' Notification and modification tracking follow the same order as the other text setters:
      ' capture old, change, notify on change, always record.
      If ChangePropertyValue(ItemModel.ExperienceQuestion, value, "ExperienceQuestion") Then RaisePropertyChanged("ExperienceQuestion")
      PropertyModified("ExperienceQuestion", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property ExperienceQuestion_Label As String
    Get
      Dim Result As String = ""
      If UserGetLabelDsc("ExperienceQuestion", Result) Then Return Result
      Return XperiosLanguage.GetLanguageString("ExperienceQuestion", "Experience Question")
    End Get
  End Property
  Public ReadOnly Property ExperienceQuestion_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExperienceQuestion")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.Card
              ' A question that is Nothing or "" hides the field in Card view; every other view
              ' mode shows it.
              If ExperienceQuestion = "" Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
  Public ReadOnly Property ExperienceQuestion_ToolTip As String
    Get
      Dim Result As String = UserDefinedToolTip("ExperienceQuestion")
      If Result = "" Then Return XperiosLanguage.GetLanguageString("ExperienceQuestion_ToolTip", "Enter Experience Question")
      Return Result
    End Get
  End Property

  Public ReadOnly Property Frequency_Formatted As String
    Get
      Dim ListVal As String = ""
      If UserGetFormattedValue("Frequency", ListVal) Then Return ListVal
      ' Returning "" early for Nothing keeps an unset frequency blank instead of passing a null
      ' into the Select.
      If Frequency Is Nothing Then Return ""
      ' Five codes are recognised. For example "W" becomes "Weekly" and "T" becomes "Termly"; any
      ' other value formats as "".
      Select Case Frequency
        Case "B" : Return "BiWeekly"
        Case "D" : Return "Daily"
        Case "M" : Return "Monthly"
        Case "T" : Return "Termly"
        Case "W" : Return "Weekly"
        Case Else
          Return ""
      End Select
    End Get
  End Property
  <VSEditor("tblEvent", "Frequency", MaxLength:=1)>
  Public Property Frequency As String
    Get
      ' Design mode returns "B", so the designer shows "BiWeekly" as the formatted text.
      If Bootstrapper.IsDesignMode Then Return "B"
      If ItemModel IsNot Nothing Then Return ItemModel.Frequency
      If LKEventViewModel IsNot Nothing Then Return LKEventViewModel.GetValue(Of String)("Frequency")
      Return Nothing
    End Get
    Set(ByVal value As String)
      If value Is Nothing Then Exit Property
      If ItemModel Is Nothing Then Exit Property
      Dim OldValue As String = ItemModel.Frequency
      ' Frequency_Formatted is derived from the code, so both names are notified together, and
      ' only when ChangePropertyValue reports a change.
      If ChangePropertyValue(ItemModel.Frequency, value, "Frequency") Then
        RaisePropertyChanged("Frequency")
        RaisePropertyChanged("Frequency_Formatted")
      End If
      PropertyModified("Frequency", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property Frequency_Label As String
    Get
      Dim Result As String = ""
      If UserGetLabelDsc("Frequency", Result) Then Return Result
      Return XperiosLanguage.GetLanguageString("Frequency", "Frequency")
    End Get
  End Property
  Public ReadOnly Property Frequency_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Frequency")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.Card
              ' An unset frequency hides the field in Card view, for the same Nothing-equals-""
              ' reason as the text fields.
              If Frequency = "" Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
  Public ReadOnly Property Frequency_BiWeekly_Visible As Boolean
    Get
      ' The option keys follow the formatted names; for example, Frequency_BiWeekly controls the
      ' choice stored as "B".
      Select Case UserCodeCheckVisibility("Frequency_BiWeekly")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select

      Return False
    End Get
  End Property
  Public ReadOnly Property Frequency_Daily_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Frequency_Daily")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select

      Return False
    End Get
  End Property
  Public ReadOnly Property Frequency_Monthly_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Frequency_Monthly")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select

      Return False
    End Get
  End Property
  Public ReadOnly Property Frequency_Termly_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Frequency_Termly")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select

      Return False
    End Get
  End Property
  Public ReadOnly Property Frequency_Weekly_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Frequency_Weekly")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
      End Select

      Return False
    End Get
  End Property
  Public ReadOnly Property Frequency_ToolTip As String
    Get
      Dim Result As String = UserDefinedToolTip("Frequency")
      If Result = "" Then Return XperiosLanguage.GetLanguageString("Frequency_ToolTip", "Enter Frequency")
      Return Result
    End Get
  End Property

  <VSEditor("tblEvent", "FullDsc", MaxLength:=10000)>
  Public Property FullDsc As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(FullDsc Value)"
      If ItemModel IsNot Nothing Then Return ItemModel.FullDsc
      If LKEventViewModel IsNot Nothing Then Return LKEventViewModel.GetValue(Of String)("FullDsc")
      Return Nothing
    End Get
    Set(ByVal value As String)
      If value Is Nothing Then Exit Property
      If ItemModel Is Nothing Then Exit Property
      Dim OldValue As String = ItemModel.FullDsc
      ' The notification depends on ChangePropertyValue's result, but PropertyModified below still
      ' runs with the earlier text.
      If ChangePropertyValue(ItemModel.FullDsc, value, "FullDsc") Then RaisePropertyChanged("FullDsc")
      PropertyModified("FullDsc", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property FullDsc_Label As String
    Get
      Dim Result As String = ""
      If UserGetLabelDsc("FullDsc", Result) Then Return Result
      ' The default label is "Full" and the default tooltip is "Enter Full". Both can be replaced
      ' through the language lookup using the keys FullDsc and FullDsc_ToolTip.
      Return XperiosLanguage.GetLanguageString("FullDsc", "Full")
    End Get
  End Property
  Public ReadOnly Property FullDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("FullDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.Card
              ' In Card view a Nothing or empty full text hides the field; other modes always show
              ' it.
              If FullDsc = "" Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
  Public ReadOnly Property FullDsc_ToolTip As String
    Get
      Dim Result As String = UserDefinedToolTip("FullDsc")
      If Result = "" Then Return XperiosLanguage.GetLanguageString("FullDsc_ToolTip", "Enter Full")
      Return Result
    End Get
  End Property

  <VSEditor("tblEvent", "ImageExists")>
  Public Property ImageExists As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      If ItemModel IsNot Nothing Then Return ItemModel.ImageExists
      If LKEventViewModel IsNot Nothing Then Return LKEventViewModel.GetValue(Of Boolean)("ImageExists")
      ' Returning Nothing from a Boolean getter gives False, so with no data source the image is
      ' reported as absent.
      Return Nothing
    End Get
    Set(ByVal value As Boolean)
      ' Boolean cannot be null, so only a missing ItemModel blocks the write.
      If ItemModel Is Nothing Then Exit Property
      Dim OldValue As Boolean = ItemModel.ImageExists
      If ChangePropertyValue(ItemModel.ImageExists, value, "ImageExists") Then RaisePropertyChanged("ImageExists")
      PropertyModified("ImageExists", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property ImageExists_Label As String
    Get
      Dim Result As String = ""
      If UserGetLabelDsc("ImageExists", Result) Then Return Result
      Return XperiosLanguage.GetLanguageString("ImageExists", "Image Exists")
    End Get
  End Property
  Public ReadOnly Property ImageExists_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ImageExists")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Like EventID, the flag has no Card-view rule, so a False value is still shown when
          ' user code leaves visibility unspecified.
          Select Case ViewMode
            Case Else
              Return True
          End Select
      End Select

      Return False
    End Get
  End Property
  Public ReadOnly Property ImageExists_ToolTip As String
    Get
      Dim Result As String = UserDefinedToolTip("ImageExists")
      ' As with the other tooltips, a null or empty user tooltip falls back to the language string
      ' keyed ImageExists_ToolTip.
      If Result = "" Then Return XperiosLanguage.GetLanguageString("ImageExists_ToolTip", "Enter Image Exists")
      Return Result
    End Get
  End Property

End Class
