' Exposes one group-member record's fields as bindable view-model properties, each value paired
' with label, visibility and tooltip companions, and some with checkbox or formatted-text
' companions. Each getter returns a design-mode placeholder when the designer is running.
' Otherwise it reads ItemModel when that is present, falls back to
' LKGroupMemberViewModel.GetValue, and returns Nothing if neither exists. Each setter writes into
' ItemModel through ChangePropertyValue and raises change notifications. It then marks the model,
' the parent collection (when attached) and this view model as modified, and hands the old value
' to PropertyModified. Labels, visibility, tooltips and formatting ask user hooks first and fall
' back to built-in defaults.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Xperios.Core.BaseModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.BaseViewModel
Imports Tortenix.Core.ViewModels.CommonViewModel
Imports Zendevio.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports System

Partial Public Class GroupMemberViewModel
  Inherits PupilActivityViewModel
#Region "Properties"

  ''' <summary>
  ''' Returns the user-defined tooltip for MemberNo, else a fixed prompt. A Nothing result from the
  ''' hook compares equal to "" in VB string comparison, so it also gets the fallback text.
  ''' </summary>
  Public ReadOnly Property MemberNo_ToolTip As String
    Get
      Dim tt As String = UserDefinedToolTip("MemberNo")
      If tt = "" Then tt = "Enter MemberNo"
      Return tt
    End Get
  End Property

  <VSEditor("tblGroupMember", "Notes", MaxLength:=255)>
  Public Property Notes As String
    Get
      ' The design-mode check comes first, so a designer surface shows placeholder text without
      ' needing ItemModel or the lookup view model.
      If Bootstrapper.isDesignMode = True Then Return "(Notes Value)"
      ' ItemModel wins when both sources are set. LKGroupMemberViewModel is only a read fallback,
      ' because the setter writes to ItemModel alone.
      If ItemModel IsNot Nothing Then
        Return ItemModel.Notes
      ElseIf LKGroupMemberViewModel IsNot Nothing Then
        Return LKGroupMemberViewModel.GetValue(Of String)("Notes")
      End If
      ' With neither source present the property reads as Nothing.
      Return Nothing

    End Get
    Set(value As String)
      ' A Nothing assignment is ignored entirely, so this setter cannot clear Notes to Nothing and
      ' raises no notification or dirty flag in that case.
      If value IsNot Nothing Then
        ' The old value is captured before ChangePropertyValue runs, so PropertyModified receives
        ' the text as it was before the change.
        Dim oldValue As String = ItemModel.Notes
        If ChangePropertyValue(ItemModel.Notes, value, "Notes") Then
          RaisePropertyChanged("Notes")
        End If
        ' These dirty-marking steps run whether or not ChangePropertyValue reported a change, so
        ' reassigning the current value still flags the record, its parent collection and this
        ' view model. The setter reads ItemModel directly, so it needs ItemModel to be set.
        ItemModel.MarkAsModified()
        ' ParentCollection is touched only while this item is attached to it.
        If Me.Attached = True Then
          ParentCollection.Modified = True
        Else
        End If
        Modified = True
        PropertyModified("Notes", oldValue)

      End If
    End Set
  End Property

  ''' <summary>
  ''' UserGetLabelDsc fills tmpCustomLabel and returns True when a user label exists. Otherwise
  ''' GetTextString resolves the "Notes" key, with "Notes" as its default text.
  ''' </summary>
  Public ReadOnly Property Notes_Label As String
    Get
      Dim tmpCustomLabel As String = ""
      If UserGetLabelDsc("Notes", tmpCustomLabel) = False Then
        tmpCustomLabel = GetTextString("Notes", "Notes")
      End If
      Return tmpCustomLabel
    End Get
  End Property

  Public ReadOnly Property Notes_Visible As Boolean
    Get
      ' Hide and Show decide outright. HideConditionally hides the field only in ViewItem mode
      ' when it holds nothing, so other view modes still show it for entry. Any other hook result
      ' hides it.
      Select Case UserCodeCheckVisibility("Notes")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.HideConditionally
          If ViewMode = ViewModeEnum.ViewItem Then
            ' In VB, Nothing equals "" here, so a record whose Notes was never set is hidden in
            ' ViewItem mode.
            If Notes = "" Then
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

  Public ReadOnly Property Notes_ToolTip As String
    Get
      Dim tt As String = UserDefinedToolTip("Notes")
      If tt = "" Then tt = "Enter Notes"
      Return tt
    End Get
  End Property

  ''' <summary>
  ''' Unlike the string properties, this setter has no Nothing guard, so assigning Nothing clears
  ''' Booker.
  ''' </summary>
  <VSEditor("tblGroupMember", "Booker")>
  Public Property Booker As Nullable(Of Guid)
    Get
      ' The design-mode placeholder is returned before any source is consulted.
      If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then
        Return If(ItemModel.Booker, Nothing)
      ElseIf LKGroupMemberViewModel IsNot Nothing Then
        Return LKGroupMemberViewModel.GetValue(Of Nullable(Of Guid))("Booker")
      End If
      Return Nothing

    End Get
    Set(value As Nullable(Of Guid))
      ' The old nullable value is read before the change for PropertyModified. The rest of the
      ' setter follows the same marking order as Notes.
      Dim oldValue As Nullable(Of Guid) = ItemModel.Booker
      If ChangePropertyValue(ItemModel.Booker, value, "Booker") Then
        RaisePropertyChanged("Booker")
      End If
      ItemModel.MarkAsModified()
      If Me.Attached = True Then
        ParentCollection.Modified = True
      Else
      End If
      Modified = True
      PropertyModified("Booker", oldValue)

    End Set
  End Property

  Public ReadOnly Property Booker_Label As String
    Get
      Dim tmpCustomLabel As String = ""
      If UserGetLabelDsc("Booker", tmpCustomLabel) = False Then
        tmpCustomLabel = GetTextString("Booker", "Booker")
      End If
      Return tmpCustomLabel
    End Get
  End Property

  ''' <summary>
  ''' Checkbox state is derived from Booker.HasValue, not stored. Unchecking clears Booker. Checking
  ''' leaves Booker untouched, so with no Booker set the getter still returns False after a True
  ''' assignment.
  ''' </summary>
  Public Property Booker_IsChecked As Boolean
    Get
      Return Booker.HasValue
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = Booker.HasValue
      If value = False Then
        Booker = Nothing
      Else
      End If
      RaisePropertyChanged("Booker_IsChecked")
      ' Booker_Visible is re-raised because its HideConditionally branch depends on whether Booker
      ' has a value.
      RaisePropertyChanged("Booker_Visible")
      ' oldValue is HasValue before the change, so PropertyModified receives the previous checkbox
      ' state.
      PropertyModified("Booker_IsChecked", oldValue)
    End Set
  End Property

  Public ReadOnly Property Booker_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.HideConditionally
          If ViewMode = ViewModeEnum.ViewItem Then
            ' Is Nothing on a Nullable(Of Guid) is true when it has no value, which matches
            ' Booker_IsChecked being False.
            If Booker Is Nothing Then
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

  Public ReadOnly Property Booker_ToolTip As String
    Get
      Dim tt As String = UserDefinedToolTip("Booker")
      If tt = "" Then tt = "Enter Booker"
      Return tt
    End Get
  End Property

  ''' <summary>
  ''' The getter and setter follow the Booker pattern, with no Nothing guard on assignment.
  ''' </summary>
  <VSEditor("tblGroupMember", "LeaveReason")>
  Public Property LeaveReason As Nullable(Of Guid)
    Get
      If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then
        Return If(ItemModel.LeaveReason, Nothing)
      ElseIf LKGroupMemberViewModel IsNot Nothing Then
        Return LKGroupMemberViewModel.GetValue(Of Nullable(Of Guid))("LeaveReason")
      End If
      Return Nothing

    End Get
    Set(value As Nullable(Of Guid))
      Dim oldValue As Nullable(Of Guid) = ItemModel.LeaveReason
      If ChangePropertyValue(ItemModel.LeaveReason, value, "LeaveReason") Then
        RaisePropertyChanged("LeaveReason")
      End If
      ItemModel.MarkAsModified()
      If Me.Attached = True Then
        ParentCollection.Modified = True
      Else
      End If
      Modified = True
      PropertyModified("LeaveReason", oldValue)

    End Set
  End Property

  Public ReadOnly Property LeaveReason_Label As String
    Get
      Dim tmpCustomLabel As String = ""
      If UserGetLabelDsc("LeaveReason", tmpCustomLabel) = False Then
        ' The default label text differs from the key by a space, "Leave Reason", when no user or
        ' text-table label exists.
        tmpCustomLabel = GetTextString("LeaveReason", "Leave Reason")
      End If
      Return tmpCustomLabel
    End Get
  End Property

  Public Property LeaveReason_IsChecked As Boolean
    Get
      Return LeaveReason.HasValue
    End Get
    Set(value As Boolean)
      ' Unchecking clears LeaveReason through its own setter, which does the dirty-marking.
      Dim oldValue As Boolean = LeaveReason.HasValue
      If value = False Then
        LeaveReason = Nothing
      Else
        ' Checking with an empty lookup list only shows a message, so LeaveReason stays unset and
        ' the checkbox getter keeps returning False.
        If AvailableLeaveReasonLK.Count = 0 Then
          DisplayMessage("Select " & LeaveReason_Label, "No 'Leave Reasons' found. Please close this form and define at least one 'Leave Reason' in order to select this option")
        Else
          ' Checking with entries present preselects the first one. For example, with three
          ' available leave reasons, item 0 is assigned to LeaveReason_LeaveReasonLK and its
          ' change is announced.
          LeaveReason_LeaveReasonLK = AvailableLeaveReasonLK.Item(0)
          RaisePropertyChanged("LeaveReason_LeaveReasonLK")
        End If
      End If
      ' The checkbox and visibility notifications are raised on every path, including the
      ' empty-list message path.
      RaisePropertyChanged("LeaveReason_IsChecked")
      RaisePropertyChanged("LeaveReason_Visible")
      PropertyModified("LeaveReason_IsChecked", oldValue)
    End Set
  End Property

  Public ReadOnly Property LeaveReason_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LeaveReason")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.HideConditionally
          If ViewMode = ViewModeEnum.ViewItem Then
            If LeaveReason Is Nothing Then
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

  Public ReadOnly Property LeaveReason_ToolTip As String
    Get
      Dim tt As String = UserDefinedToolTip("LeaveReason")
      If tt = "" Then tt = "Enter LeaveReason"
      Return tt
    End Get
  End Property

  ''' <summary>
  ''' Without a user format, the value renders with the dd-MMM-yy pattern: two-digit day,
  ''' abbreviated month name from the current culture and two-digit year. Reading
  ''' ApplicationDateTime here applies the same design-mode and source fallbacks.
  ''' </summary>
  Public ReadOnly Property ApplicationDateTime_Formatted As String
    Get
      Dim tmpCustomFormat As String = ""
      If UserGetFormattedValue("ApplicationDateTime", tmpCustomFormat) = False Then
        tmpCustomFormat = $"{ApplicationDateTime:dd-MMM-yy}"
      End If
      Return tmpCustomFormat
    End Get
  End Property

  <VSEditor("tblGroupMember", "ApplicationDateTime")>
  Public Property ApplicationDateTime As Date
    Get
      ' The design-mode placeholder date is parsed with CDate, which uses the current culture.
      If Bootstrapper.isDesignMode = True Then Return CDate("01-Jan-2000")
      If ItemModel IsNot Nothing Then
        Return ItemModel.ApplicationDateTime
      ElseIf LKGroupMemberViewModel IsNot Nothing Then
        Return LKGroupMemberViewModel.GetValue(Of Date)("ApplicationDateTime")
      End If
      ' Returning Nothing from a Date property yields the default Date value.
      ' ApplicationDateTime_Visible relies on that value to detect a missing date.
      Return Nothing

    End Get
    Set(value As Date)
      Dim oldValue As Date = ItemModel.ApplicationDateTime
      If ChangePropertyValue(ItemModel.ApplicationDateTime, value, "ApplicationDateTime") Then
        ' The formatted text is notified together with the value, so bound displays of
        ' ApplicationDateTime_Formatted refresh after a real change.
        RaisePropertyChanged("ApplicationDateTime")
        RaisePropertyChanged("ApplicationDateTime_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Me.Attached = True Then
        ParentCollection.Modified = True
      Else
      End If
      Modified = True
      PropertyModified("ApplicationDateTime", oldValue)

    End Set
  End Property

  Public ReadOnly Property ApplicationDateTime_Label As String
    Get
      Dim tmpCustomLabel As String = ""
      If UserGetLabelDsc("ApplicationDateTime", tmpCustomLabel) = False Then
        tmpCustomLabel = GetTextString("ApplicationDateTime", "Application Date Time")
      End If
      Return tmpCustomLabel
    End Get
  End Property

  Public ReadOnly Property ApplicationDateTime_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ApplicationDateTime")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.HideConditionally
          If ViewMode = ViewModeEnum.ViewItem Then
            ' CDate(Nothing) is the default Date, the same value the getter produces when no
            ' source exists, so such records hide in ViewItem mode.
            If ApplicationDateTime = CDate(Nothing) Then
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

  Public ReadOnly Property ApplicationDateTime_ToolTip As String
    Get
      Dim tt As String = UserDefinedToolTip("ApplicationDateTime")
      If tt = "" Then tt = "Enter ApplicationDateTime"
      Return tt
    End Get
  End Property

  ''' <summary>
  ''' This follows the Notes pattern: string value, Nothing assignments ignored, the same visibility
  ''' rule.
  ''' </summary>
  <VSEditor("tblGroupMember", "ApplicationRef", MaxLength:=20)>
  Public Property ApplicationRef As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(ApplicationRef Value)"
      If ItemModel IsNot Nothing Then
        Return ItemModel.ApplicationRef
      ElseIf LKGroupMemberViewModel IsNot Nothing Then
        Return LKGroupMemberViewModel.GetValue(Of String)("ApplicationRef")
      End If
      Return Nothing

    End Get
    Set(value As String)
      ' A Nothing assignment leaves ApplicationRef and all modified flags unchanged.
      If value IsNot Nothing Then
        Dim oldValue As String = ItemModel.ApplicationRef
        If ChangePropertyValue(ItemModel.ApplicationRef, value, "ApplicationRef") Then
          RaisePropertyChanged("ApplicationRef")
        End If
        ItemModel.MarkAsModified()
        If Me.Attached = True Then
          ParentCollection.Modified = True
        Else
        End If
        Modified = True
        PropertyModified("ApplicationRef", oldValue)

      End If
    End Set
  End Property

  Public ReadOnly Property ApplicationRef_Label As String
    Get
      Dim tmpCustomLabel As String = ""
      If UserGetLabelDsc("ApplicationRef", tmpCustomLabel) = False Then
        tmpCustomLabel = GetTextString("ApplicationRef", "Application Ref")
      End If
      Return tmpCustomLabel
    End Get
  End Property

  Public ReadOnly Property ApplicationRef_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ApplicationRef")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.HideConditionally
          If ViewMode = ViewModeEnum.ViewItem Then
            ' This treats Nothing and "" alike, so ApplicationRef hides in ViewItem mode when
            ' unset.
            If ApplicationRef = "" Then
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

  Public ReadOnly Property ApplicationRef_ToolTip As String
    Get
      Dim tt As String = UserDefinedToolTip("ApplicationRef")
      If tt = "" Then tt = "Enter ApplicationRef"
      Return tt
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationXML_Formatted As String
    Get
      Dim tmpCustomFormat As String = ""
      If UserGetFormattedValue("AdditionalInformationXML", tmpCustomFormat) = False Then
        ' The default display passes the XML through CoreFunctions.FormatXMLContent. Reading
        ' AdditionalInformationXML here can trigger its lazy read.
        tmpCustomFormat = CoreFunctions.FormatXMLContent(AdditionalInformationXML)
      End If
      Return tmpCustomFormat
    End Get
  End Property

  <VSEditor("tblGroupMember", "AdditionalInformationXML", MaxLength:=10000)>
  Public Property AdditionalInformationXML As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(AdditionalInformationXML Value)"
      If ItemModel IsNot Nothing Then
        ' The lazy read applies only to items whose state is not Added. An added item returns
        ' whatever ItemModel already holds, without a read.
        If ItemModel.ObjectState <> ObjectStateEnum.Added Then
          ' ReadAdditionalInformationXML is called only when the XML has not been read and no read
          ' is in progress. A getter reached again during a read therefore does not start a second
          ' one.
          If ItemModel.AdditionalInformationXML_Read = False AndAlso ItemModel.AdditionalInformationXML_Reading = False Then
            ReadAdditionalInformationXML()
          End If
        End If
        ' The ItemModel value is returned after any read above has run.
        Return ItemModel.AdditionalInformationXML
      ElseIf LKGroupMemberViewModel IsNot Nothing Then
        ' The lookup view model fallback does no lazy read of its own. It returns whatever
        ' GetValue yields.
        Return LKGroupMemberViewModel.GetValue(Of String)("AdditionalInformationXML")
      End If
      Return Nothing

    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim oldValue As String = ItemModel.AdditionalInformationXML
        ' The formatted companion is notified too, since its default text is derived from this
        ' XML.
        If ChangePropertyValue(ItemModel.AdditionalInformationXML, value, "AdditionalInformationXML") Then
          RaisePropertyChanged("AdditionalInformationXML")
          RaisePropertyChanged("AdditionalInformationXML_Formatted")
        End If
        ' Besides MarkAsModified, this sets the AdditionalInformationXML_Modified flag on
        ' ItemModel. Like the other marking steps, it is set even when the value did not change.
        ItemModel.AdditionalInformationXML_Modified = True
        ItemModel.MarkAsModified()
        If Me.Attached = True Then
          ParentCollection.Modified = True
        Else
        End If
        Modified = True
        PropertyModified("AdditionalInformationXML", oldValue)

      End If
    End Set
  End Property

  Public ReadOnly Property AdditionalInformationXML_Label As String
    Get
      Dim tmpCustomLabel As String = ""
      If UserGetLabelDsc("AdditionalInformationXML", tmpCustomLabel) = False Then
        tmpCustomLabel = GetTextString("AdditionalInformationXML", "Additional Information XML")
      End If
      Return tmpCustomLabel
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationXML_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AdditionalInformationXML")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.HideConditionally
          If ViewMode = ViewModeEnum.ViewItem Then
            ' This visibility check reads the getter, so evaluating visibility in ViewItem mode
            ' can itself trigger the lazy XML read.
            If AdditionalInformationXML = "" Then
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

  Public ReadOnly Property AdditionalInformationXML_ToolTip As String
    Get
      Dim tt As String = UserDefinedToolTip("AdditionalInformationXML")
      If tt = "" Then tt = "Enter AdditionalInformationXML"
      Return tt
    End Get
  End Property

  ''' <summary>
  ''' This is a nullable Guid with the Booker-style setter, so Nothing clears it.
  ''' </summary>
  <VSEditor("tblGroupMember", "AdditionalInformationForm")>
  Public Property AdditionalInformationForm As Nullable(Of Guid)
    Get
      If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then
        Return If(ItemModel.AdditionalInformationForm, Nothing)
      ElseIf LKGroupMemberViewModel IsNot Nothing Then
        Return LKGroupMemberViewModel.GetValue(Of Nullable(Of Guid))("AdditionalInformationForm")
      End If
      Return Nothing

    End Get
    Set(value As Nullable(Of Guid))
      Dim oldValue As Nullable(Of Guid) = ItemModel.AdditionalInformationForm
      If ChangePropertyValue(ItemModel.AdditionalInformationForm, value, "AdditionalInformationForm") Then
        RaisePropertyChanged("AdditionalInformationForm")
      End If
      ItemModel.MarkAsModified()
      If Me.Attached = True Then
        ParentCollection.Modified = True
      Else
      End If
      Modified = True
      PropertyModified("AdditionalInformationForm", oldValue)

    End Set
  End Property

  Public ReadOnly Property AdditionalInformationForm_Label As String
    Get
      Dim tmpCustomLabel As String = ""
      If UserGetLabelDsc("AdditionalInformationForm", tmpCustomLabel) = False Then
        tmpCustomLabel = GetTextString("AdditionalInformationForm", "Additional Information Form")
      End If
      Return tmpCustomLabel
    End Get
  End Property

  Public Property AdditionalInformationForm_IsChecked As Boolean
    Get
      Return AdditionalInformationForm.HasValue
    End Get
    Set(value As Boolean)
      ' This mirrors LeaveReason_IsChecked, using the AvailableTortenixFormLK list and
      ' AdditionalInformationForm_TortenixFormLK.
      Dim oldValue As Boolean = AdditionalInformationForm.HasValue
      If value = False Then
        AdditionalInformationForm = Nothing
      Else
        ' With no forms available, only a message is shown and AdditionalInformationForm stays
        ' unset.
        If AvailableTortenixFormLK.Count = 0 Then
          DisplayMessage("Select " & AdditionalInformationForm_Label, "No 'Tortenix Forms' found. Please close this form and define at least one 'Tortenix Form' in order to select this option")
        Else
          ' With forms available, the first entry in AvailableTortenixFormLK is preselected
          ' through AdditionalInformationForm_TortenixFormLK.
          AdditionalInformationForm_TortenixFormLK = AvailableTortenixFormLK.Item(0)
          RaisePropertyChanged("AdditionalInformationForm_TortenixFormLK")
        End If
      End If
      RaisePropertyChanged("AdditionalInformationForm_IsChecked")
      RaisePropertyChanged("AdditionalInformationForm_Visible")
      PropertyModified("AdditionalInformationForm_IsChecked", oldValue)
    End Set
  End Property

  Public ReadOnly Property AdditionalInformationForm_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AdditionalInformationForm")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.HideConditionally
          If ViewMode = ViewModeEnum.ViewItem Then
            ' Is Nothing on this nullable Guid hides the field in ViewItem mode when no form is
            ' set.
            If AdditionalInformationForm Is Nothing Then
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

  Public ReadOnly Property AdditionalInformationForm_ToolTip As String
    Get
      Dim tt As String = UserDefinedToolTip("AdditionalInformationForm")
      If tt = "" Then tt = "Enter AdditionalInformationForm"
      Return tt
    End Get
  End Property

  ''' <summary>
  ''' This follows the Booker pattern: nullable Guid, ItemModel first, then the lookup view model.
  ''' </summary>
  <VSEditor("tblGroupMember", "AuditionApplicant")>
  Public Property AuditionApplicant As Nullable(Of Guid)
    Get
      If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then
        Return If(ItemModel.AuditionApplicant, Nothing)
      ElseIf LKGroupMemberViewModel IsNot Nothing Then
        Return LKGroupMemberViewModel.GetValue(Of Nullable(Of Guid))("AuditionApplicant")
      End If
      Return Nothing

    End Get
    Set(value As Nullable(Of Guid))
      Dim oldValue As Nullable(Of Guid) = ItemModel.AuditionApplicant
      If ChangePropertyValue(ItemModel.AuditionApplicant, value, "AuditionApplicant") Then
        RaisePropertyChanged("AuditionApplicant")
      End If
      ItemModel.MarkAsModified()
      If Me.Attached = True Then
        ParentCollection.Modified = True
      Else
      End If
      Modified = True
      PropertyModified("AuditionApplicant", oldValue)

    End Set
  End Property

  Public ReadOnly Property AuditionApplicant_Label As String
    Get
      Dim tmpCustomLabel As String = ""
      If UserGetLabelDsc("AuditionApplicant", tmpCustomLabel) = False Then
        tmpCustomLabel = GetTextString("AuditionApplicant", "Audition Applicant")
      End If
      Return tmpCustomLabel
    End Get
  End Property

  Public Property AuditionApplicant_IsChecked As Boolean
    Get
      Return AuditionApplicant.HasValue
    End Get
    Set(value As Boolean)
      ' Checking assigns nothing, with no list to preselect from. Only unchecking changes the
      ' value, by clearing AuditionApplicant.
      Dim oldValue As Boolean = AuditionApplicant.HasValue
      If value = False Then
        AuditionApplicant = Nothing
      Else
      End If
      RaisePropertyChanged("AuditionApplicant_IsChecked")
      ' AuditionApplicant_Visible is re-raised because its conditional rule depends on
      ' AuditionApplicant having a value.
      RaisePropertyChanged("AuditionApplicant_Visible")
      PropertyModified("AuditionApplicant_IsChecked", oldValue)
    End Set
  End Property

  Public ReadOnly Property AuditionApplicant_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.HideConditionally
          If ViewMode = ViewModeEnum.ViewItem Then
            If AuditionApplicant Is Nothing Then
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

  Public ReadOnly Property AuditionApplicant_ToolTip As String
    Get
      Dim tt As String = UserDefinedToolTip("AuditionApplicant")
      If tt = "" Then tt = "Enter AuditionApplicant"
      Return tt
    End Get
  End Property

  ''' <summary>
  ''' This follows the Notes pattern with a larger editor MaxLength. Tags has label but no
  ''' visibility or tooltip companion here.
  ''' </summary>
  <VSEditor("tblGroupMember", "Tags", MaxLength:=4000)>
  Public Property Tags As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(Tags Value)"
      If ItemModel IsNot Nothing Then
        Return ItemModel.Tags
      ElseIf LKGroupMemberViewModel IsNot Nothing Then
        Return LKGroupMemberViewModel.GetValue(Of String)("Tags")
      End If
      Return Nothing

    End Get
    Set(value As String)
      ' Nothing is ignored, so Tags cannot be set to Nothing through this setter.
      If value IsNot Nothing Then
        Dim oldValue As String = ItemModel.Tags
        If ChangePropertyValue(ItemModel.Tags, value, "Tags") Then
          RaisePropertyChanged("Tags")
        End If
        ItemModel.MarkAsModified()
        If Me.Attached = True Then
          ParentCollection.Modified = True
        Else
        End If
        Modified = True
        PropertyModified("Tags", oldValue)

      End If
    End Set
  End Property

  Public ReadOnly Property Tags_Label As String
    Get
      Dim tmpCustomLabel As String = ""
      ' A user label from UserGetLabelDsc takes precedence. Otherwise GetTextString resolves the
      ' "Tags" key with "Tags" as its default text.
      If UserGetLabelDsc("Tags", tmpCustomLabel) = False Then
        tmpCustomLabel = GetTextString("Tags", "Tags")
      End If
      Return tmpCustomLabel
    End Get
  End Property

#End Region

End Class
