' Exposes the fields of an event record to a data-bound card view. Each field has a value property
' plus Label, Visible and ToolTip companions, and the dates and frequency also have Formatted
' text. Getters read from ItemModel when a model is loaded, otherwise from LKEventViewModel by
' column name, and return a fixed value in design mode. Setters write into ItemModel through
' ChangePropertyValue, raise notifications only when it reports a change, then pass the old value
' to PropertyModified. The long-text fields are fetched on first read for records not in the Added
' state.
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.VSBehaviour
Imports Tortenix.Core.VSEditor
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class EventViewModel
   Inherits RecordCardBaseViewModel(Of EventModel)

#Region " Linked Child ViewModels"
   ' Reference Look Ups (Single Child Foreign Key)
   Private m_CentreID_CentreLK As LKCentreViewModel
   ''' <summary>
   ''' Lookup view models for the record's foreign-key columns, one field per reference. The creator
   ''' and approver share the LKUserViewModel type but are held in separate fields.
   ''' </summary>
   Private m_ActivitySection_ActivitySectionLK As LKActivitySectionViewModel
   Private m_ActivityLevel_ActivityLevelLK As LKActivityLevelViewModel
   Private m_ServiceType_ServiceTypeLK As LKServiceTypeViewModel
   Private m_AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel
   Private m_LedgerCode_LedgerCodeLK As LKLedgerCodeViewModel
   Private m_ActivityCancelReason_ActivityCancelReasonLK As LKActivityCancelReasonViewModel
   Private m_CreatedBy_UserLK As LKUserViewModel
   Private m_ApprovedBy_UserLK As LKUserViewModel
   Private m_VATCode_VATCodeLK As LKVATCodeViewModel
   Private m_PrimaryTeacherID_TeacherLK As LKTeacherViewModel

#End Region

   Private FinanceManager As FinanceManager
   Private m_MediaData As Byte()
   Private m_ContentType As String
   Private m_EventDelegateViewModelCollection As EventDelegateViewModelCollection
   Private m_IncomeAnalysisData As ChartDataViewModel
   Private m_DelegateAnalysisData As ChartDataViewModel
   Private m_ShowIncomeAnalysisChart As Boolean
   Private m_ShowDelegateAnalysisChart As Boolean

#Region " Properties"
   'EventID
   <VSEditor("tblEvent", "EventID")>
   Public Property EventID As Guid
      Get
         ' The order of checks matters. Design mode is tested first so the designer never touches
         ' ItemModel, then the loaded model, then the lookup row. Note that the lookup row is read
         ' by the key "ID", not "EventID".
         If Bootstrapper.isDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         ElseIf ItemModel IsNot Nothing Then
            Return ItemModel.EventID
         ElseIf LKEventViewModel IsNot Nothing Then
            Return LKEventViewModel.GetValue(Of Guid)("ID")
         Else
            Return Nothing
         End If
      End Get
      Set(value As Guid)
         ' Precondition: ItemModel must be set. Unlike the getter, the setter has no design-mode
         ' or lookup branch and reads ItemModel directly.
         Dim OldValue As Guid = ItemModel.EventID
         ' The old value is captured before ChangePropertyValue runs. PropertyChanged is raised
         ' only when that call returns True, but PropertyModified below runs either way with the
         ' captured old value.
         If ChangePropertyValue(ItemModel.EventID, value, "EventID") Then RaisePropertyChanged("EventID")
         PropertyModified("EventID", OldValue, True)
      End Set
   End Property

   Public ReadOnly Property EventID_Label As String
      Get
         Dim LabelDsc As String = ""
         ' UserGetLabelDsc fills LabelDsc through its argument and returns True when a
         ' user-defined label exists. Otherwise the localized text for key "EventID" is fetched,
         ' with "Event ID" as the fallback wording.
         If Not UserGetLabelDsc("EventID", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("EventID", "Event ID")
         Return LabelDsc
      End Get
   End Property

   Public ReadOnly Property EventID_Visible As Boolean
      Get
         ' Visibility resolves in order. A user rule of Hidden or Visible wins outright, NotSet
         ' falls back to the field's own rule, and any other enum value hides the field.
         Select Case UserCodeCheckVisibility("EventID")
            Case CheckVisibilityEnum.Hidden
               Return False
            Case CheckVisibilityEnum.Visible
               Return True
            Case CheckVisibilityEnum.NotSet
               ' For EventID both the view-mode branch and the edit branch return True, so with no
               ' user rule the field shows in every mode.
               If ViewMode = ViewModeEnum.View Then Return True
               Return True
            Case Else
               Return False
         End Select
      End Get
   End Property

   Public ReadOnly Property EventID_ToolTip As String
      Get
         ' A user-defined tooltip wins. VB's = treats Nothing and "" alike, so a Nothing result
         ' also falls back to the default prompt.
         Dim ToolTip As String = UserDefinedToolTip("EventID")
         If ToolTip = "" Then ToolTip = "Enter EventID"
         Return ToolTip
      End Get
   End Property

   'EventDsc
   <VSEditor("tblEvent", "EventDsc", MaxLength:=100)>
   Public Property EventDsc As String
      Get
         If Bootstrapper.isDesignMode Then
            Return "(EventDsc Value)"
         ElseIf ItemModel IsNot Nothing Then
            Return ItemModel.EventDsc
         ElseIf LKEventViewModel IsNot Nothing Then
            Return LKEventViewModel.GetValue(Of String)("EventDsc")
         Else
            Return Nothing
         End If
      End Get
      Set(value As String)
         ' A Nothing value is ignored rather than written, so the stored description can only be
         ' emptied by assigning "". Assigning Nothing also skips notifications and
         ' PropertyModified entirely.
         If value IsNot Nothing Then
            Dim OldValue As String = ItemModel.EventDsc
            If ChangePropertyValue(ItemModel.EventDsc, value, "EventDsc") Then RaisePropertyChanged("EventDsc")
            PropertyModified("EventDsc", OldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property EventDsc_Label As String
      Get
         Dim LabelDsc As String = ""
         ' The lookup key is "EventDsc" but the default wording is "Event", so an untranslated
         ' label differs from the property name.
         If Not UserGetLabelDsc("EventDsc", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("EventDsc", "Event")
         Return LabelDsc
      End Get
   End Property

   Public ReadOnly Property EventDsc_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("EventDsc")
            Case CheckVisibilityEnum.Hidden
               Return False
            Case CheckVisibilityEnum.Visible
               Return True
            Case CheckVisibilityEnum.NotSet
               ' In view mode an empty description is hidden instead of leaving a blank row.
               ' Because = compares Nothing equal to "", a description that is Nothing is hidden
               ' too. Outside view mode the field stays visible so it can be filled in.
               If ViewMode = ViewModeEnum.View Then
                  If EventDsc = "" Then Return False
                  Return True
               End If
               Return True
            Case Else
               Return False
         End Select
      End Get
   End Property

   Public ReadOnly Property EventDsc_ToolTip As String
      Get
         Dim ToolTip As String = UserDefinedToolTip("EventDsc")
         ' The fallback tooltip is built from the raw property name, not the localized label, so
         ' it does not pass through GetTextString.
         If ToolTip = "" Then ToolTip = "Enter EventDsc"
         Return ToolTip
      End Get
   End Property

   'CentreID
   <VSEditor("tblEvent", "CentreID")>
   Public Property CentreID As Guid
      Get
         If Bootstrapper.isDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         ElseIf ItemModel IsNot Nothing Then
            Return ItemModel.CentreID
         ElseIf LKEventViewModel IsNot Nothing Then
            ' CentreID is read from the lookup row under the same name as the property, unlike
            ' EventID, which uses "ID".
            Return LKEventViewModel.GetValue(Of Guid)("CentreID")
         Else
            Return Nothing
         End If
      End Get
      Set(value As Guid)
         Dim OldValue As Guid = ItemModel.CentreID
         ' Assigning the Guid already stored still reaches PropertyModified with an unchanged old
         ' value; only the PropertyChanged notification is skipped.
         If ChangePropertyValue(ItemModel.CentreID, value, "CentreID") Then RaisePropertyChanged("CentreID")
         PropertyModified("CentreID", OldValue, True)
      End Set
   End Property

   Public ReadOnly Property CentreID_Label As String
      Get
         Dim LabelDsc As String = ""
         If Not UserGetLabelDsc("CentreID", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("CentreID", "Centre ID")
         Return LabelDsc
      End Get
   End Property

   Public ReadOnly Property CentreID_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("CentreID")
            Case CheckVisibilityEnum.Hidden
               Return False
            Case CheckVisibilityEnum.Visible
               Return True
            Case CheckVisibilityEnum.NotSet
               If ViewMode = ViewModeEnum.View Then Return True
               Return True
            Case Else
               Return False
         End Select
      End Get
   End Property

   Public ReadOnly Property CentreID_ToolTip As String
      Get
         Dim ToolTip As String = UserDefinedToolTip("CentreID")
         If ToolTip = "" Then ToolTip = "Enter CentreID"
         Return ToolTip
      End Get
   End Property

   'VenueDsc
   <VSEditor("tblEvent", "VenueDsc", MaxLength:=255)>
   Public Property VenueDsc As String
      Get
         If Bootstrapper.isDesignMode Then
            Return "(VenueDsc Value)"
         ElseIf ItemModel IsNot Nothing Then
            Return ItemModel.VenueDsc
         ElseIf LKEventViewModel IsNot Nothing Then
            Return LKEventViewModel.GetValue(Of String)("VenueDsc")
         Else
            Return Nothing
         End If
      End Get
      Set(value As String)
         ' As with EventDsc, Nothing is dropped. The VSEditor attribute allows 255 characters, but
         ' this setter itself does no trimming or length check.
         If value IsNot Nothing Then
            Dim OldValue As String = ItemModel.VenueDsc
            If ChangePropertyValue(ItemModel.VenueDsc, value, "VenueDsc") Then RaisePropertyChanged("VenueDsc")
            PropertyModified("VenueDsc", OldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property VenueDsc_Label As String
      Get
         Dim LabelDsc As String = ""
         If Not UserGetLabelDsc("VenueDsc", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("VenueDsc", "Venue")
         Return LabelDsc
      End Get
   End Property

   Public ReadOnly Property VenueDsc_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("VenueDsc")
            Case CheckVisibilityEnum.Hidden
               Return False
            Case CheckVisibilityEnum.Visible
               Return True
            Case CheckVisibilityEnum.NotSet
               If ViewMode = ViewModeEnum.View Then
                  ' In view mode a venue that is Nothing or empty is hidden.
                  If VenueDsc = "" Then Return False
                  Return True
               End If
               Return True
            Case Else
               Return False
         End Select
      End Get
   End Property

   Public ReadOnly Property VenueDsc_ToolTip As String
      Get
         Dim ToolTip As String = UserDefinedToolTip("VenueDsc")
         If ToolTip = "" Then ToolTip = "Enter VenueDsc"
         Return ToolTip
      End Get
   End Property

   'VenueRoom
   <VSEditor("tblEvent", "VenueRoom")>
   Public Property VenueRoom As Guid?
      Get
         If Bootstrapper.isDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         ElseIf ItemModel IsNot Nothing Then
            ' Both branches yield the model's Guid? value, so a model row without a room gives
            ' Nothing.
            If ItemModel.VenueRoom.HasValue Then
               Return ItemModel.VenueRoom
            Else
               Return Nothing
            End If
         ElseIf LKEventViewModel IsNot Nothing Then
            Return LKEventViewModel.GetValue(Of Guid?)("VenueRoom")
         Else
            Return Nothing
         End If
      End Get
      Set(value As Guid?)
         ' Assigning Nothing here is how VenueRoom_IsChecked clears the room. That change flows
         ' through ChangePropertyValue and PropertyModified like any other edit.
         Dim OldValue As Guid? = ItemModel.VenueRoom
         If ChangePropertyValue(ItemModel.VenueRoom, value, "VenueRoom") Then RaisePropertyChanged("VenueRoom")
         PropertyModified("VenueRoom", OldValue, True)
      End Set
   End Property

   Public ReadOnly Property VenueRoom_Label As String
      Get
         Dim LabelDsc As String = ""
         If Not UserGetLabelDsc("VenueRoom", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("VenueRoom", "Venue Room")
         Return LabelDsc
      End Get
   End Property

   Public Property VenueRoom_IsChecked As Boolean
      Get
         ' The check box reads True exactly when a room is set, because it is derived from
         ' VenueRoom rather than stored.
         Return VenueRoom.HasValue
      End Get
      Set(value As Boolean)
         Dim OldValue As Boolean = VenueRoom.HasValue
         ' Unchecking clears the room. Checking leaves VenueRoom untouched, so the box reads False
         ' again until a room is chosen.
         If Not value Then
            VenueRoom = Nothing
         Else
         End If
         ' These notifications fire even when nothing changed. VenueRoom_Visible is refreshed
         ' because in view mode it depends on VenueRoom having a value. PropertyModified records
         ' the prior checked state under the check box's own name.
         RaisePropertyChanged("VenueRoom_IsChecked")
         RaisePropertyChanged("VenueRoom_Visible")
         PropertyModified("VenueRoom_IsChecked", OldValue, True)
      End Set
   End Property

   Public ReadOnly Property VenueRoom_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("VenueRoom")
            Case CheckVisibilityEnum.Hidden
               Return False
            Case CheckVisibilityEnum.Visible
               Return True
            Case CheckVisibilityEnum.NotSet
               If ViewMode = ViewModeEnum.View Then
                  ' With no user rule, a record without a room hides the field in view mode but
                  ' shows it for editing.
                  If Not VenueRoom.HasValue Then Return False
                  Return True
               End If
               Return True
            Case Else
               Return False
         End Select
      End Get
   End Property

   Public ReadOnly Property VenueRoom_ToolTip As String
      Get
         Dim ToolTip As String = UserDefinedToolTip("VenueRoom")
         If ToolTip = "" Then ToolTip = "Enter VenueRoom"
         Return ToolTip
      End Get
   End Property

   'StartDate
   Public ReadOnly Property StartDate_Formatted As String
      Get
         Dim FormattedValue As String = ""
         ' Without a user format, the date renders as two-digit day, abbreviated month name from
         ' the UI culture, and two-digit year. For example, day 7 of March in an English culture
         ' gives "07-Mar-" followed by the year's last two digits.
         If Not UserGetFormattedValue("StartDate", FormattedValue) Then FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
         Return FormattedValue
      End Get
   End Property

   <VSEditor("tblEvent", "StartDate")>
   Public Property StartDate As Date
      Get
         If Bootstrapper.isDesignMode Then
            Return CDate("01-Jan-2000")
         ElseIf ItemModel IsNot Nothing Then
            Return ItemModel.StartDate
         ElseIf LKEventViewModel IsNot Nothing Then
            Return LKEventViewModel.GetValue(Of Date)("StartDate")
         Else
            ' Date.MinValue marks "no date" on this path; StartDate_Visible relies on it to hide
            ' the field in view mode.
            Return Date.MinValue
         End If
      End Get
      Set(value As Date)
         Dim OldValue As Date = ItemModel.StartDate
         ' StartDate_Formatted is derived from StartDate, so it is announced together with it, and
         ' both only when ChangePropertyValue reports a change.
         If ChangePropertyValue(ItemModel.StartDate, value, "StartDate") Then
            RaisePropertyChanged("StartDate")
            RaisePropertyChanged("StartDate_Formatted")
         End If
         PropertyModified("StartDate", OldValue, True)
      End Set
   End Property

   Public ReadOnly Property StartDate_Label As String
      Get
         Dim LabelDsc As String = ""
         If Not UserGetLabelDsc("StartDate", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("StartDate", "Start Date")
         Return LabelDsc
      End Get
   End Property

   Public ReadOnly Property StartDate_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("StartDate")
            Case CheckVisibilityEnum.Hidden
               Return False
            Case CheckVisibilityEnum.Visible
               Return True
            Case CheckVisibilityEnum.NotSet
               If ViewMode = ViewModeEnum.View Then
                  ' A date equal to Date.MinValue, which the getter returns when neither model nor
                  ' lookup is available, counts as empty and is hidden in view mode.
                  If StartDate = Date.MinValue Then Return False
                  Return True
               End If
               Return True
            Case Else
               Return False
         End Select
      End Get
   End Property

   Public ReadOnly Property StartDate_ToolTip As String
      Get
         Dim ToolTip As String = UserDefinedToolTip("StartDate")
         If ToolTip = "" Then ToolTip = "Enter StartDate"
         Return ToolTip
      End Get
   End Property

   'EndDate
   Public ReadOnly Property EndDate_Formatted As String
      Get
         Dim FormattedValue As String = ""
         ' Same pattern as StartDate_Formatted. It formats whatever EndDate returns, so with no
         ' data source it renders Date.MinValue rather than an empty string.
         If Not UserGetFormattedValue("EndDate", FormattedValue) Then FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EndDate)
         Return FormattedValue
      End Get
   End Property

   <VSEditor("tblEvent", "EndDate")>
   Public Property EndDate As Date
      Get
         If Bootstrapper.isDesignMode Then
            Return CDate("01-Jan-2000")
         ElseIf ItemModel IsNot Nothing Then
            Return ItemModel.EndDate
         ElseIf LKEventViewModel IsNot Nothing Then
            Return LKEventViewModel.GetValue(Of Date)("EndDate")
         Else
            Return Date.MinValue
         End If
      End Get
      Set(value As Date)
         Dim OldValue As Date = ItemModel.EndDate
         If ChangePropertyValue(ItemModel.EndDate, value, "EndDate") Then
            RaisePropertyChanged("EndDate")
            RaisePropertyChanged("EndDate_Formatted")
         End If
         PropertyModified("EndDate", OldValue, True)
      End Set
   End Property

   Public ReadOnly Property EndDate_Label As String
      Get
         Dim LabelDsc As String = ""
         If Not UserGetLabelDsc("EndDate", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("EndDate", "End Date")
         Return LabelDsc
      End Get
   End Property

   Public ReadOnly Property EndDate_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("EndDate")
            Case CheckVisibilityEnum.Hidden
               Return False
            Case CheckVisibilityEnum.Visible
               Return True
            Case CheckVisibilityEnum.NotSet
               If ViewMode = ViewModeEnum.View Then
                  ' As with StartDate, Date.MinValue hides the end date in view mode, while edit
                  ' mode keeps it shown.
                  If EndDate = Date.MinValue Then Return False
                  Return True
               End If
               Return True
            Case Else
               Return False
         End Select
      End Get
   End Property

   Public ReadOnly Property EndDate_ToolTip As String
      Get
         Dim ToolTip As String = UserDefinedToolTip("EndDate")
         If ToolTip = "" Then ToolTip = "Enter EndDate"
         Return ToolTip
      End Get
   End Property

   'Frequency
   Public ReadOnly Property Frequency_Formatted As String
      Get
         Dim FormattedValue As String = ""
         ' A user formatter takes precedence. Otherwise the one-character code stored in the
         ' column is mapped to a word; for example, "W" becomes "Weekly" and "M" becomes
         ' "Monthly".
         If Not UserGetFormattedValue("Frequency", FormattedValue) Then
            If Frequency Is Nothing Then
               FormattedValue = ""
            Else
               Select Case Frequency
                  Case "B"
                     FormattedValue = "BiWeekly"
                  Case "D"
                     FormattedValue = "Daily"
                  Case "M"
                     FormattedValue = "Monthly"
                  Case "T"
                     FormattedValue = "Termly"
                  Case "W"
                     FormattedValue = "Weekly"
                  ' Any code other than B, D, M, T or W, including an empty string, formats as
                  ' empty text.
                  Case Else
                     FormattedValue = ""
               End Select
            End If
         End If
         Return FormattedValue
      End Get
   End Property

   ''' <summary>
   ''' MaxLength of 1 matches the single-letter codes that Frequency_Formatted decodes.
   ''' </summary>
   <VSEditor("tblEvent", "Frequency", MaxLength:=1)>
   Public Property Frequency As String
      Get
         If Bootstrapper.isDesignMode Then
            Return "B"
         ElseIf ItemModel IsNot Nothing Then
            Return ItemModel.Frequency
         ElseIf LKEventViewModel IsNot Nothing Then
            Return LKEventViewModel.GetValue(Of String)("Frequency")
         Else
            Return Nothing
         End If
      End Get
      Set(value As String)
         If value IsNot Nothing Then
            Dim OldValue As String = ItemModel.Frequency
            ' Frequency_Formatted is raised together with Frequency because the displayed word is
            ' derived from the stored code.
            If ChangePropertyValue(ItemModel.Frequency, value, "Frequency") Then
               RaisePropertyChanged("Frequency")
               RaisePropertyChanged("Frequency_Formatted")
            End If
            PropertyModified("Frequency", OldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property Frequency_Label As String
      Get
         Dim LabelDsc As String = ""
         If Not UserGetLabelDsc("Frequency", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("Frequency", "Frequency")
         Return LabelDsc
      End Get
   End Property

   Public ReadOnly Property Frequency_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("Frequency")
            Case CheckVisibilityEnum.Hidden
               Return False
            Case CheckVisibilityEnum.Visible
               Return True
            Case CheckVisibilityEnum.NotSet
               If ViewMode = ViewModeEnum.View Then
                  ' An empty or Nothing code hides the field in view mode. An unrecognised code
                  ' still shows, though its formatted text is empty.
                  If Frequency = "" Then Return False
                  Return True
               End If
               Return True
            Case Else
               Return False
         End Select
      End Get
   End Property

   Public ReadOnly Property Frequency_ToolTip As String
      Get
         Dim ToolTip As String = UserDefinedToolTip("Frequency")
         If ToolTip = "" Then ToolTip = "Enter Frequency"
         Return ToolTip
      End Get
   End Property

   'FullDsc
   <VSEditor("tblEvent", "FullDsc", MaxLength:=10000)>
   Public Property FullDsc As String
      Get
         If Bootstrapper.isDesignMode Then
            Return "(FullDsc Value)"
         ElseIf ItemModel IsNot Nothing Then
            ' The text is loaded lazily by ReadFullDsc, only for records not in the Added state.
            ' The call is skipped while FullDsc_Read or FullDsc_Reading is set, which stops repeat
            ' fetches and re-entry during a read. A newly added record returns whatever text is
            ' held in memory.
            If ItemModel.ObjectState <> ObjectStateEnum.Added AndAlso Not ItemModel.FullDsc_Read AndAlso Not ItemModel.FullDsc_Reading Then ReadFullDsc()
            Return ItemModel.FullDsc
         ElseIf LKEventViewModel IsNot Nothing Then
            Return LKEventViewModel.GetValue(Of String)("FullDsc")
         Else
            Return Nothing
         End If
      End Get
      Set(value As String)
         If value IsNot Nothing Then
            Dim OldValue As String = ItemModel.FullDsc
            If ChangePropertyValue(ItemModel.FullDsc, value, "FullDsc") Then RaisePropertyChanged("FullDsc")
            ' FullDsc_Modified is set on every non-Nothing assignment, even when
            ' ChangePropertyValue reports no change. This marks the long text as edited
            ' independently of the change notification.
            ItemModel.FullDsc_Modified = True
            PropertyModified("FullDsc", OldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property FullDsc_Label As String
      Get
         Dim LabelDsc As String = ""
         If Not UserGetLabelDsc("FullDsc", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("FullDsc", "Full")
         Return LabelDsc
      End Get
   End Property

   Public ReadOnly Property FullDsc_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("FullDsc")
            Case CheckVisibilityEnum.Hidden
               Return False
            Case CheckVisibilityEnum.Visible
               Return True
            Case CheckVisibilityEnum.NotSet
               If ViewMode = ViewModeEnum.View Then
                  ' Checking visibility in view mode reads FullDsc, so it can itself trigger the
                  ' lazy load.
                  If FullDsc = "" Then Return False
                  Return True
               End If
               Return True
            Case Else
               Return False
         End Select
      End Get
   End Property

   Public ReadOnly Property FullDsc_ToolTip As String
      Get
         Dim ToolTip As String = UserDefinedToolTip("FullDsc")
         If ToolTip = "" Then ToolTip = "Enter FullDsc"
         Return ToolTip
      End Get
   End Property

   'Audience
   <VSEditor("tblEvent", "Audience", MaxLength:=10000)>
   Public Property Audience As String
      Get
         If Bootstrapper.isDesignMode Then
            Return "(Audience Value)"
         ElseIf ItemModel IsNot Nothing Then
            ' Same lazy-load pattern as FullDsc, guarded by Audience_Read and Audience_Reading and
            ' fetched through ReadAudience.
            If ItemModel.ObjectState <> ObjectStateEnum.Added AndAlso Not ItemModel.Audience_Read AndAlso Not ItemModel.Audience_Reading Then ReadAudience()
            Return ItemModel.Audience
         ElseIf LKEventViewModel IsNot Nothing Then
            Return LKEventViewModel.GetValue(Of String)("Audience")
         Else
            Return Nothing
         End If
      End Get
      Set(value As String)
         If value IsNot Nothing Then
            Dim OldValue As String = ItemModel.Audience
            If ChangePropertyValue(ItemModel.Audience, value, "Audience") Then RaisePropertyChanged("Audience")
            ' As with FullDsc, the edited flag is set whenever a non-Nothing value is assigned,
            ' whether or not the text actually changed.
            ItemModel.Audience_Modified = True
            PropertyModified("Audience", OldValue, True)
         End If
      End Set
   End Property
#End Region

End Class
