' Presents a discount code record to a bound form: four optional Guid links (activity level,
' audition, exam session, event) each come with label, checkbox, visibility and tooltip
' properties, along with display name, abbreviation, form size and service type details. Getters
' read ItemModel when a record is loaded, fall back to the lookup view model when it is not, and
' return fixed values in design mode. Setters go through ChangePropertyValue and then
' PropertyModified. The *LK lookup lists are assigned from outside and must be set before a
' checkbox is ticked or a service type is resolved. ServiceType_ServiceTypeLK caches the matching
' lookup entry, and the ServiceType_* properties read their values from it.
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.Core

Partial Public Class DiscountCodeViewModel : Inherits RecordCardBaseViewModel(Of DiscountCodeModel)

  <VSEditor("tblDiscountCode", "ActivityLevel")>
  Public Property ActivityLevel() As Guid?
    Get
      ' Design mode returns a fixed Guid without touching ItemModel, so the designer can render
      ' without a loaded record.
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' Value comes from the loaded record when there is one. Without a record it comes from the
        ' lookup view model by property name, and with neither it is Nothing.
        If ItemModel IsNot Nothing Then
          If ItemModel.ActivityLevel.HasValue Then
            Return ItemModel.ActivityLevel
          Else
            Return Nothing
          End If
        Else
          If LKDiscountCodeViewModel IsNot Nothing Then
            Return LKDiscountCodeViewModel.GetValue(Of Guid?)(NameOf(DiscountCodeViewModel.ActivityLevel))
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(ByVal value As Guid?)
      ' The setter reads ItemModel directly, so it needs a loaded record. The prior value is
      ' captured first so that PropertyModified gets the value from before the change.
      Dim oldValue = ItemModel.ActivityLevel
      ' PropertyChanged is raised only when ChangePropertyValue reports a change. PropertyModified
      ' still runs on every assignment, even when the value is the same.
      If ChangePropertyValue(ItemModel.ActivityLevel, value, NameOf(ActivityLevel)) Then
        RaisePropertyChanged(NameOf(ActivityLevel))
      End If
      PropertyModified(NameOf(ActivityLevel), oldValue, True)

    End Set
  End Property

  Public ReadOnly Property ActivityLevel_Label As String
    Get
      Dim mm As String = ""

      ' A user-defined label takes precedence when UserGetLabelDsc returns True. Otherwise the
      ' localised text for key "ActivityLevel" is used, defaulting to "Activity Level".
      If Not UserGetLabelDsc(NameOf(Me.ActivityLevel), mm) Then mm = EnsembleViewModel.GetTextString("ActivityLevel", "Activity Level")

      Return mm
    End Get
  End Property

  Public Property ActivityLevel_IsChecked As Boolean
    Get
      ' The checkbox is ticked exactly when a link is present, so it follows ActivityLevel rather
      ' than storing its own state.
      Return ActivityLevel.HasValue
    End Get
    Set(value As Boolean)
      Dim oldValue = ActivityLevel.HasValue
      If Not value Then
        ' Unticking clears the link through the ActivityLevel setter, which raises its own change
        ' notifications.
        ActivityLevel = Nothing
      Else
        ' Ticking needs a link to select. With no non-archived entries a message is shown and
        ' ActivityLevel stays Nothing, so the getter keeps returning False.
        If AvailableActivityLevelLK.Count = 0 Then
          DisplayMessage("Select " & ActivityLevel_Label, "No 'Activity Levels' found. Please close this form and define at least one 'Activity Level' in order to select this option")
        Else
          ' The first non-archived entry becomes the default selection. Because
          ' AvailableActivityLevelLK rebuilds its list on each read, the Count test and this index
          ' each build a separate filtered list.
          Me.ActivityLevel_ActivityLevelLK = AvailableActivityLevelLK(0)
          RaisePropertyChanged(NameOf(ActivityLevel_ActivityLevelLK))
        End If
      End If
      RaisePropertyChanged(NameOf(ActivityLevel_IsChecked))
      ' Visibility is re-announced because mode 2 in ActivityLevel_Visible depends on whether a
      ' value is present.
      RaisePropertyChanged(NameOf(ActivityLevel_Visible))
      PropertyModified(NameOf(ActivityLevel_IsChecked), oldValue, True)
    End Set
  End Property


  Public ReadOnly Property ActivityLevel_Visible As Boolean
    Get

      ' UserCodeCheckVisibility gives the rule: 0 hides the field, 1 shows it, and 2 shows it
      ' unless ViewMode is 0 and there is no value. For example, mode 2 with ViewMode 0 and
      ' ActivityLevel Nothing hides the field. Any other code hides it.
      Select Case UserCodeCheckVisibility(NameOf(ActivityLevel))
        Case 0
          Return False
        Case 1
          Return True
        Case 2

          If ViewMode = 0 AndAlso ActivityLevel Is Nothing Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select

    End Get
  End Property

  Public ReadOnly Property ActivityLevel_ToolTip As String
    Get
      ' In Visual Basic a Nothing string also compares equal to "", so a missing user tooltip and
      ' an empty one both fall back to the default text.
      Dim mm As String = UserDefinedToolTip(NameOf(ActivityLevel))
      If mm = "" Then
        mm = "Enter ActivityLevel"
      End If

      Return mm
    End Get
  End Property

  <VSEditor("tblDiscountCode", "Audition")>
  Public Property Audition() As Guid?
    Get
      ' Same read path as ActivityLevel: design mode, then ItemModel, then the lookup view model,
      ' then Nothing.
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          If ItemModel.Audition.HasValue Then
            Return ItemModel.Audition
          Else
            Return Nothing
          End If
        Else
          If LKDiscountCodeViewModel IsNot Nothing Then
            Return LKDiscountCodeViewModel.GetValue(Of Guid?)(NameOf(DiscountCodeViewModel.Audition))
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(ByVal value As Guid?)
      ' As with ActivityLevel, this needs a loaded ItemModel and always ends with PropertyModified
      ' carrying the earlier value.
      Dim oldValue = ItemModel.Audition
      If ChangePropertyValue(ItemModel.Audition, value, NameOf(Audition)) Then
        RaisePropertyChanged(NameOf(Audition))
      End If
      PropertyModified(NameOf(Audition), oldValue, True)

    End Set
  End Property

  Public ReadOnly Property Audition_Label As String
    Get
      Dim mm As String = ""

      If Not UserGetLabelDsc(NameOf(Me.Audition), mm) Then mm = EnsembleViewModel.GetTextString("Audition", "Audition")

      Return mm
    End Get
  End Property

  Public Property Audition_IsChecked As Boolean
    Get
      Return Audition.HasValue
    End Get
    Set(value As Boolean)
      Dim oldValue = Audition.HasValue
      If Not value Then
        Audition = Nothing
      Else
        ' With no non-archived auditions the message is shown and Audition stays Nothing.
        ' Otherwise the first available entry is assigned through Audition_AuditionLK.
        If AvailableAuditionLK.Count = 0 Then
          DisplayMessage("Select " & Audition_Label, "No 'Auditions' found. Please close this form and define at least one 'Audition' in order to select this option")
        Else
          Me.Audition_AuditionLK = AvailableAuditionLK(0)
          RaisePropertyChanged(NameOf(Audition_AuditionLK))
        End If
      End If
      RaisePropertyChanged(NameOf(Audition_IsChecked))
      RaisePropertyChanged(NameOf(Audition_Visible))
      PropertyModified(NameOf(Audition_IsChecked), oldValue, True)
    End Set
  End Property


  Public ReadOnly Property Audition_Visible As Boolean
    Get

      ' Same visibility codes as ActivityLevel_Visible, applied to Audition.
      Select Case UserCodeCheckVisibility(NameOf(Audition))
        Case 0
          Return False
        Case 1
          Return True
        Case 2

          If ViewMode = 0 AndAlso Audition Is Nothing Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select

    End Get
  End Property

  Public ReadOnly Property Audition_ToolTip As String
    Get
      Dim mm As String = UserDefinedToolTip(NameOf(Audition))
      If mm = "" Then
        mm = "Enter Audition"
      End If

      Return mm
    End Get
  End Property

  <VSEditor("tblDiscountCode", "ExamSession")>
  Public Property ExamSession() As Guid?
    Get
      ' Same read path as ActivityLevel: design mode, then ItemModel, then the lookup view model,
      ' then Nothing.
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          If ItemModel.ExamSession.HasValue Then
            Return ItemModel.ExamSession
          Else
            Return Nothing
          End If
        Else
          If LKDiscountCodeViewModel IsNot Nothing Then
            Return LKDiscountCodeViewModel.GetValue(Of Guid?)(NameOf(DiscountCodeViewModel.ExamSession))
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(ByVal value As Guid?)
      Dim oldValue = ItemModel.ExamSession
      If ChangePropertyValue(ItemModel.ExamSession, value, NameOf(ExamSession)) Then
        RaisePropertyChanged(NameOf(ExamSession))
      End If
      PropertyModified(NameOf(ExamSession), oldValue, True)

    End Set
  End Property

  Public ReadOnly Property ExamSession_Label As String
    Get
      Dim mm As String = ""

      If Not UserGetLabelDsc(NameOf(Me.ExamSession), mm) Then mm = EnsembleViewModel.GetTextString("ExamSession", "Exam Session")

      Return mm
    End Get
  End Property

  Public Property ExamSession_IsChecked As Boolean
    Get
      Return ExamSession.HasValue
    End Get
    Set(value As Boolean)
      Dim oldValue = ExamSession.HasValue
      If Not value Then
        ExamSession = Nothing
      Else
        ' Ticking uses the first entry from AvailableExamSessionLK. When that list is empty, only
        ' the message is shown.
        If AvailableExamSessionLK.Count = 0 Then
          DisplayMessage("Select " & ExamSession_Label, "No 'Exam Sessions' found. Please close this form and define at least one 'Exam Session' in order to select this option")
        Else
          Me.ExamSession_ExamSessionLK = AvailableExamSessionLK(0)
          RaisePropertyChanged(NameOf(ExamSession_ExamSessionLK))
        End If
      End If
      RaisePropertyChanged(NameOf(ExamSession_IsChecked))
      RaisePropertyChanged(NameOf(ExamSession_Visible))
      PropertyModified(NameOf(ExamSession_IsChecked), oldValue, True)
    End Set
  End Property


  Public ReadOnly Property ExamSession_Visible As Boolean
    Get

      ' Same visibility codes as ActivityLevel_Visible, applied to ExamSession.
      Select Case UserCodeCheckVisibility(NameOf(ExamSession))
        Case 0
          Return False
        Case 1
          Return True
        Case 2

          If ViewMode = 0 AndAlso ExamSession Is Nothing Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select

    End Get
  End Property

  Public ReadOnly Property ExamSession_ToolTip As String
    Get
      Dim mm As String = UserDefinedToolTip(NameOf(ExamSession))
      If mm = "" Then
        mm = "Enter ExamSession"
      End If

      Return mm
    End Get
  End Property

  <VSEditor("tblDiscountCode", "EventID")>
  Public Property EventID() As Guid?
    Get
      ' Same read path as the other links. The record field, the lookup key and the editor column
      ' all use the name EventID.
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          If ItemModel.EventID.HasValue Then
            Return ItemModel.EventID
          Else
            Return Nothing
          End If
        Else
          If LKDiscountCodeViewModel IsNot Nothing Then
            Return LKDiscountCodeViewModel.GetValue(Of Guid?)(NameOf(DiscountCodeViewModel.EventID))
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(ByVal value As Guid?)
      Dim oldValue = ItemModel.EventID
      If ChangePropertyValue(ItemModel.EventID, value, NameOf(EventID)) Then
        RaisePropertyChanged(NameOf(EventID))
      End If
      PropertyModified(NameOf(EventID), oldValue, True)

    End Set
  End Property

  Public ReadOnly Property EventID_Label As String
    Get
      Dim mm As String = ""

      If Not UserGetLabelDsc(NameOf(Me.EventID), mm) Then mm = EnsembleViewModel.GetTextString("EventID", "Event ID")

      Return mm
    End Get
  End Property

  Public Property EventID_IsChecked As Boolean
    Get
      Return EventID.HasValue
    End Get
    Set(value As Boolean)
      Dim oldValue = EventID.HasValue
      If Not value Then
        EventID = Nothing
      Else
        ' For this link the list is AvailableEventLK rather than one named after the property, and
        ' the selection is made through EventID_EventLK.
        If AvailableEventLK.Count = 0 Then
          DisplayMessage("Select " & EventID_Label, "No 'Events' found. Please close this form and define at least one 'Event' in order to select this option")
        Else
          Me.EventID_EventLK = AvailableEventLK(0)
          RaisePropertyChanged(NameOf(EventID_EventLK))
        End If
      End If
      RaisePropertyChanged(NameOf(EventID_IsChecked))
      RaisePropertyChanged(NameOf(EventID_Visible))
      PropertyModified(NameOf(EventID_IsChecked), oldValue, True)
    End Set
  End Property


  Public ReadOnly Property EventID_Visible As Boolean
    Get

      ' Same visibility codes as ActivityLevel_Visible, applied to EventID.
      Select Case UserCodeCheckVisibility(NameOf(EventID))
        Case 0
          Return False
        Case 1
          Return True
        Case 2

          If ViewMode = 0 AndAlso EventID Is Nothing Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select

    End Get
  End Property

  Public ReadOnly Property EventID_ToolTip As String
    Get
      Dim mm As String = UserDefinedToolTip(NameOf(EventID))
      If mm = "" Then
        mm = "Enter EventID"
      End If

      Return mm
    End Get
  End Property

  Public ReadOnly Property AbbrvDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "AB"
      Else
        ' Resolution order is GetAbbrv, then the lookup view model's AbbrvDsc, then an
        ' abbreviation computed from DisplayName. A later source is used only when the earlier one
        ' gives "".
        Dim mm As String = GetAbbrv()
        If mm = "" Then
          If LKViewModel Is Nothing Then
            mm = CoreFunctions.GetAbbreviation(DisplayName)
          Else
            mm = LKViewModel.AbbrvDsc
          End If
        End If
        Return mm
      End If
    End Get
  End Property

  Public ReadOnly Property DisplayName As String
    Get
      ' Resolution order is GetDisplayName, then the lookup view model's DisplayName, then the
      ' DiscountCode value. When all are empty for a newly added record, "Adding New Record" is
      ' shown.
      Dim mm As String = GetDisplayName()
      If mm = "" Then
        If LKViewModel Is Nothing Then
          mm = CoreFunctions.IIf(DiscountCode Is Nothing, "", DiscountCode)
          If mm = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded() Then mm = "Adding New Record"
        Else
          mm = LKViewModel.DisplayName
        End If
      End If
      Return mm
    End Get
  End Property

  Public ReadOnly Property FormWidth As Integer
    Get
      ' Any positive user width is used. Zero or a negative value gives the default, so
      ' UserGetFormWidth returning 0 yields 800.
      If UserGetFormWidth() > 0 Then
        Return UserGetFormWidth()
      Else
        Return 800
      End If
    End Get
  End Property

  Public ReadOnly Property FormHeight As Integer
    Get
      ' Same rule as FormWidth, with a default height of 650.
      If UserGetFormHeight() > 0 Then
        Return UserGetFormHeight()
      Else
        Return 650
      End If
    End Get
  End Property


#Region "Properties"

#Region "  Lookup Values"

  Private Property vmLK As ObservableCollection(Of ILKDiscountCodeViewModel)

#End Region


  Public ReadOnly Property LKDiscountCodeViewModel As LKDiscountCodeViewModel
    Get
      Return LKViewModel
    End Get
  End Property


#End Region

#Region "Constructors"

  Public Sub New()

  End Sub

  Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel,
                 ParentContainerViewModel As IContainerViewModel,
                 Optional ViewModel As ICommonViewModel = Nothing)

    ' ParentViewModel defaults to the parent record card when no separate view model is passed.
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel
    If ViewModel Is Nothing Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ViewModel
    End If

  End Sub

  ''' <summary>
  ''' There are no lookup values to prepare here, so the override always reports success.
  ''' </summary>
  Protected Overrides Function SetLookupValues() As Boolean

    Dim mm As Boolean = True

    Return mm

  End Function

  Protected Overrides Sub ClearDependencyLists()

  End Sub

  Protected Overrides Sub LoadLinkedTables()

  End Sub

  ''' <summary>
  ''' The record ID is routed into DiscountCodeID.
  ''' </summary>
  Public Overrides Sub SetRecordID(ID As Guid)

    DiscountCodeID = ID

  End Sub

#End Region


#Region "Lookup Values"

#Region "Lookup Views"

  Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)

  ''' <summary>
  ''' Each call builds a new list holding only entries not archived. It is Nothing, not
  ''' empty, when the source list has not been set, so callers must test for Nothing before using
  ''' Count.
  ''' </summary>
  Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
    Get
      If ServiceTypeLK IsNot Nothing Then
        Return ServiceTypeLK.Where(Function(x) Not x.Archive).ToList
      Else
        Return Nothing
      End If
    End Get
  End Property

  Public Property ActivitySectionLK As List(Of LKActivitySectionViewModel)

  Public ReadOnly Property AvailableActivitySectionLK As List(Of LKActivitySectionViewModel)
    Get
      If ActivitySectionLK IsNot Nothing Then
        Return ActivitySectionLK.Where(Function(x) Not x.Archive).ToList
      Else
        Return Nothing
      End If
    End Get
  End Property

  Public Property ActivityLevelLK As List(Of LKActivityLevelViewModel)

  Public ReadOnly Property AvailableActivityLevelLK As List(Of LKActivityLevelViewModel)
    Get
      If ActivityLevelLK IsNot Nothing Then
        Return ActivityLevelLK.Where(Function(x) Not x.Archive).ToList
      Else
        Return Nothing
      End If
    End Get
  End Property

  Public Property AuditionLK As List(Of LKAuditionViewModel)

  Public ReadOnly Property AvailableAuditionLK As List(Of LKAuditionViewModel)
    Get
      If AuditionLK IsNot Nothing Then
        Return AuditionLK.Where(Function(x) Not x.Archive).ToList
      Else
        Return Nothing
      End If
    End Get
  End Property

  Public Property ExamSessionLK As List(Of LKExamSessionViewModel)

  Public ReadOnly Property AvailableExamSessionLK As List(Of LKExamSessionViewModel)
    Get
      If ExamSessionLK IsNot Nothing Then
        Return ExamSessionLK.Where(Function(x) Not x.Archive).ToList
      Else
        Return Nothing
      End If
    End Get
  End Property

  Public Property EventLK As List(Of LKEventViewModel)

  Public ReadOnly Property AvailableEventLK As List(Of LKEventViewModel)
    Get
      If EventLK IsNot Nothing Then
        Return EventLK.Where(Function(x) Not x.Archive).ToList
      Else
        Return Nothing
      End If
    End Get
  End Property

#End Region

#End Region

  Public Property ServiceType_ServiceTypeLK As LKServiceTypeViewModel
    Get
      ' With no ServiceType value, or no ServiceTypeLK list assigned yet, the result is Nothing.
      If ServiceType.HasValue Then
        If ServiceTypeLK Is Nothing Then
          'you need to create and populate the list before you can get from it!
          Return Nothing
        Else
          ' The cached entry is reused while its ID still matches ServiceType. Otherwise the cache
          ' is cleared and the list is searched linearly. If no entry has that ID, the result is
          ' Nothing.
          If m_ServiceType_ServiceTypeLK Is Nothing OrElse m_ServiceType_ServiceTypeLK.ID <> ServiceType Then
            m_ServiceType_ServiceTypeLK = Nothing
            For Each LKVM As LKServiceTypeViewModel In ServiceTypeLK
              If LKVM.ID = ServiceType Then
                m_ServiceType_ServiceTypeLK = LKVM
                Exit For
              End If
            Next
          End If

          Return m_ServiceType_ServiceTypeLK
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As LKServiceTypeViewModel)
      ' The cache is overwritten even when value is Nothing. In that case ServiceType keeps its
      ' value, and the next read searches again for a matching entry.
      m_ServiceType_ServiceTypeLK = value
      ' The HasValue test is needed because comparing a Nothing ServiceType with an ID gives
      ' Nothing, which If treats as False. Without it, selecting a service type when none was set
      ' would not write through.
      If m_ServiceType_ServiceTypeLK IsNot Nothing AndAlso (ServiceType <> m_ServiceType_ServiceTypeLK.ID OrElse
        Not ServiceType.HasValue) Then
        ServiceType = m_ServiceType_ServiceTypeLK.ID
        Modified = True
      End If
    End Set
  End Property

  Public ReadOnly Property ServiceType_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      Else
        ' Both description values are Nothing when no matching service type is resolved.
        Return If(ServiceType_ServiceTypeLK Is Nothing, Nothing, ServiceType_ServiceTypeLK.DisplayName)
      End If
    End Get
  End Property

  <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
  Public ReadOnly Property ServiceType_ServiceTypeDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(ServiceTypeDsc Value)"
      Else
        Return If(ServiceType_ServiceTypeLK Is Nothing, Nothing, ServiceType_ServiceTypeLK.ServiceTypeDsc)
      End If
    End Get
  End Property

  Public ReadOnly Property ServiceType_ServiceTypeDsc_Label As String
    Get
      Dim mm As String = ""

      If Not UserGetLabelDsc(NameOf(ServiceType_ServiceTypeDsc), mm) Then mm = EnsembleViewModel.GetTextString("ServiceTypeDsc", "Service Type")

      Return mm
    End Get
  End Property

  Public ReadOnly Property ServiceType_ServiceTypeDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ServiceType_ServiceTypeDsc))
        Case 0
          Return False
        Case 1
          Return True
        Case 2

          ' A Nothing description compares equal to "" in Visual Basic, so in mode 2 with ViewMode
          ' 0 the field is hidden both for an empty description and when no service type resolves.
          If ViewMode = 0 AndAlso ServiceType_ServiceTypeDsc = "" Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblServiceType", "ServiceTypeCategory")>
  Public ReadOnly Property ServiceType_ServiceTypeCategory As Byte
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        ' The result type is Byte, so Nothing converts to 0 when no service type resolves.
        ' ServiceType_ServiceTypeCategory_Formatted then maps that 0 to "".
        Return If(ServiceType_ServiceTypeLK Is Nothing, Nothing, ServiceType_ServiceTypeLK.ServiceTypeCategory)
      End If
    End Get
  End Property

  Public ReadOnly Property ServiceType_ServiceTypeCategory_Formatted As String
    Get
      Dim mm As String = ""

      ' User formatting takes precedence when UserGetFormattedValue returns True. Otherwise the
      ' built-in category table is used, for example 10 gives "Indirect Tuition" and 4 gives
      ' "Group Membership". Any code not listed gives "".
      If Not UserGetFormattedValue(NameOf(ServiceType_ServiceTypeCategory), mm) Then
        Select Case ServiceType_ServiceTypeCategory
          Case 1
            mm = "Centre Direct Tuition"
          Case 10
            mm = "Indirect Tuition"
          Case 2
            mm = "Event"
          Case 3
            mm = "School Direct Tuition"
          Case 4
            mm = "Group Membership"
          Case 5
            mm = "Audition"
          Case 6
            mm = "Hire"
          Case 7
            mm = "Exams Sessions"
          Case 8
            mm = "Pupil 1 to 1 Tuition"
          Case 9
            mm = "Study"
          Case Else
            mm = ""
        End Select
      End If

      Return mm
    End Get
  End Property

  Public ReadOnly Property ServiceType_ServiceTypeCategory_Label As String
    Get
      Dim mm As String = ""

      ' A user-defined label takes precedence; otherwise the localised text for key
      ' "ServiceTypeCategory" is used, defaulting to "Service Type Category".
      If Not UserGetLabelDsc(NameOf(ServiceType_ServiceTypeCategory), mm) Then mm = EnsembleViewModel.GetTextString("ServiceTypeCategory", "Service Type Category")
      Return mm
    End Get
  End Property

End Class
