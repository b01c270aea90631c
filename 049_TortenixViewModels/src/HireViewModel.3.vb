' Hire view model, a PupilActivityViewModel subclass, holding lookup lists, captions, visibility
' flags and form size, plus a set of read-only ServiceType_ fields taken from the chosen service
' type's lookup row. A hire is built either attached to a HireViewModelCollection or standalone,
' and most lookup getters read from ParentCollection whenever it is set, falling back to local
' fields otherwise. ServiceType_ServiceTypeLK is the hub: it resolves and caches the lookup row
' whose ID equals ServiceType, and every ServiceType_ field reads through it. Caption properties
' try a user override first and fall back to GetTextString. Visibility properties map
' UserCodeCheckVisibility to a Boolean.
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class HireViewModel
  Inherits PupilActivityViewModel

#Region "Constructor"

  ''' <summary>
  ''' Attach True needs a non-null ParentCollection, because its vmList is dereferenced to register
  ''' this instance. Initialisation runs after the parent link and Attached flag are set.
  ''' </summary>
  Public Sub New(ByVal ParentCollection As HireViewModelCollection, ByVal Attach As Boolean)
    'Create a PupilActivityViewModel that is either attached or is standalone within the view model
    MyBase.New()
    ' ParentCollection is stored even when Attach is False, so lookup getters still read the
    ' parent's lists. Only the Modified routing in the ServiceType_ServiceTypeLK setter looks at
    ' Attached.
    Me.ParentCollection = ParentCollection
    Me.Attached = Attach
    ' Registering in vmList is what makes this hire part of the collection's list. A standalone
    ' instance is never added.
    If Attach Then Me.ParentCollection.vmList.Add(Me)

    'If you want to set default values for a standalone (non-inherited) view model, set them here

    ViewModelInitialisation()

  End Sub

  ''' <summary>
  ''' Shared setup for the constructor: it resets the tab to the first one and sets the item type
  ''' description before any toolbar work.
  ''' </summary>
  Private Sub ViewModelInitialisation()
    SelectedTabIndex = 0

    Me.ItemTypeDsc = "Hires"

    ' In the designer the toolbar is not built, so design surfaces get only the tab index and
    ' description.
    If isDesignMode Then Exit Sub

    DefineMenuToolBar()

  End Sub

  ''' <summary>
  ''' Empty override: this view model loads no linked tables of its own.
  ''' </summary>
  Protected Overrides Sub LoadLinkedTables()
  End Sub

  ''' <summary>
  ''' The base LKViewModel is filled with a hire lookup view model backed by a new, empty
  ''' LKHireModel. LKHireViewModel below reads it back.
  ''' </summary>
  Protected Overrides Sub InitLookupViewModel()
    Me.LKViewModel = New LKHireViewModel With {
      .LKHireModel = New LKHireModel
    }
  End Sub

#End Region

#Region "Collection"

  Private Property vmLK As ObservableCollection(Of ILKHireViewModel)

#End Region

#Region "Properties"

  ''' <summary>
  ''' Caption comes from UserGetLabelDsc when it returns True. Otherwise GetTextString is called
  ''' with the key "Tags" and the default text "Tags".
  ''' </summary>
  Public ReadOnly Property Tags_Label() As String
    Get
      Dim retVal As String = ""
      If Not UserGetLabelDsc("Tags", retVal) Then retVal = EnsembleViewModel.GetTextString("Tags", "Tags")
      Return retVal
    End Get
  End Property
  ''' <summary>
  ''' Hidden gives False and Visible gives True. An unknown value gives False.
  ''' </summary>
  Public ReadOnly Property Tags_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Tags")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        ' Automatic hides the field only in Search mode with empty Tags. Every other Automatic
        ' case falls through to Return True, e.g. Search mode with Tags "music" shows the field.
        Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Search AndAlso Me.Tags = "" Then Return False
        Case Else : Return False
      End Select
      Return True
    End Get
  End Property
  ''' <summary>
  ''' An empty user tooltip is replaced by the fixed prompt text.
  ''' </summary>
  Public ReadOnly Property Tags_ToolTip() As String
    Get
      Dim retVal As String = Me.UserDefinedToolTip("Tags")
      If retVal = "" Then retVal = "Enter Tags"
      Return retVal
    End Get
  End Property

  ''' <summary>
  ''' UserGetFormWidth is called twice, once to test and once to return. Zero or negative falls back
  ''' to 800, and FormHeight uses 740 the same way.
  ''' </summary>
  Public ReadOnly Property FormWidth() As Integer
    Get
      If UserGetFormWidth() > 0 Then
        Return UserGetFormWidth()
      Else
        Return 800
      End If
    End Get
  End Property
  Public ReadOnly Property FormHeight() As Integer
    Get
      If UserGetFormHeight() > 0 Then
        Return UserGetFormHeight()
      Else
        Return 740
      End If
    End Get
  End Property

  ''' <summary>
  ''' Shadows hides any base member of this name and exposes the lookup object set in
  ''' InitLookupViewModel.
  ''' </summary>
  Public Shadows ReadOnly Property LKHireViewModel As LKHireViewModel
    Get
      Return Me.LKViewModel
    End Get
  End Property


  ''' <summary>
  ''' In attached mode the setter still writes only m_ServiceTypeLK, so a value set while
  ''' ParentCollection is not Nothing is not what this getter returns.
  ''' </summary>
  Public Overloads Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
    Get
      ' If ParentCollection is set (attached mode), return ParentCollection.ServiceTypeLK
      ' Otherwise, return the local collection
      ' The ViewModel is either attached (if ParentCollection is held in memory) or free-floating (local)
      If ParentCollection Is Nothing Then
        Return m_ServiceTypeLK
      Else
        Return ParentCollection.ServiceTypeLK
      End If
    End Get
    Set
      ' A change notification is raised only when ChangePropertyValue returns True. The
      ' notification is for "ServiceType", not for this property's name, and the other
      ' ChangePropertyValue setters below follow the same pattern.
      If ChangePropertyValue(Of List(Of LKServiceTypeViewModel))(m_ServiceTypeLK, Value, "") Then RaisePropertyChanged("ServiceType")
    End Set
  End Property
  ''' <summary>
  ''' The list comes from one of two sources, in order: a list supplied by GetAvailableLK, or
  ''' failing that the ServiceTypeLK rows. It returns Nothing if neither exists.
  ''' </summary>
  ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
    Get
      ' A non-null result from GetAvailableLK wins outright and is copied into a new List without
      ' further filtering.
      Dim retLK = GetAvailableLK(Of LKServiceTypeViewModel)()
      If retLK IsNot Nothing Then Return retLK.ToList

      Dim lklist = ServiceTypeLK
      ' Only service types whose category is ResourceHire are offered, so a Study or Event type
      ' never appears in a hire's choices.
      If lklist IsNot Nothing Then Return lklist.Where(Function(vm) vm.ServiceTypeCategory = ServiceTypeCategoryEnum.ResourceHire).ToList

      Return Nothing
    End Get
  End Property
  Public Overloads Property TortenixFormLK As List(Of LKTortenixFormViewModel)
    Get
      ' If ParentCollection is set (attached mode), return ParentCollection.TortenixFormLK
      ' Otherwise, return the local collection
      ' The ViewModel is either attached (if ParentCollection is held in memory) or free-floating (local)
      If ParentCollection Is Nothing Then
        Return m_TortenixFormLK
      Else
        Return ParentCollection.TortenixFormLK
      End If
    End Get
    Set
      If ChangePropertyValue(Of List(Of LKTortenixFormViewModel))(m_TortenixFormLK, Value, "") Then RaisePropertyChanged("TortenixForm")
    End Set
  End Property
  ''' <summary>
  ''' Same two-step source order as AvailableServiceTypeLK, but the fallback filter is on archive
  ''' state.
  ''' </summary>
  ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
    Get
      Dim retLK = GetAvailableLK(Of LKTortenixFormViewModel)()
      If retLK IsNot Nothing Then Return retLK.ToList

      Dim lklist = TortenixFormLK
      ' Archived forms are dropped from the fallback list.
      If lklist IsNot Nothing Then Return lklist.Where(Function(vm) Not vm.Archive).ToList

      Return Nothing
    End Get
  End Property
  Public Overloads Property ResourceGroupLK As List(Of LKResourceGroupViewModel)
    Get
      ' If ParentCollection is set (attached mode), return ParentCollection.ResourceGroupLK
      ' Otherwise, return the local collection
      ' The ViewModel is either attached (if ParentCollection is held in memory) or free-floating (local)
      If ParentCollection Is Nothing Then
        Return m_ResourceGroupLK
      Else
        Return ParentCollection.ResourceGroupLK
      End If
    End Get
    Set
      If ChangePropertyValue(Of List(Of LKResourceGroupViewModel))(m_ResourceGroupLK, Value, "") Then RaisePropertyChanged("ResourceGroup")
    End Set
  End Property
  ''' <summary>
  ''' The fallback returns all resource groups unfiltered. ToList gives the caller a new list, not
  ''' the shared one.
  ''' </summary>
  ReadOnly Property AvailableResourceGroupLK As List(Of LKResourceGroupViewModel)
    Get
      Dim retLK = GetAvailableLK(Of LKResourceGroupViewModel)()
      If retLK IsNot Nothing Then Return retLK.ToList

      Dim lklist = ResourceGroupLK
      If lklist IsNot Nothing Then Return lklist.ToList

      Return Nothing
    End Get
  End Property
  ''' <summary>
  ''' The ActivityRate pair follows the same pattern: the getter prefers ParentCollection, and
  ''' AvailableActivityRateLK returns the full list unfiltered.
  ''' </summary>
  Public Overloads Property ActivityRateLK As List(Of LKActivityRateViewModel)
    Get
      ' If ParentCollection is set (attached mode), return ParentCollection.ActivityRateLK
      ' Otherwise, return the local collection
      ' The ViewModel is either attached (if ParentCollection is held in memory) or free-floating (local)
      If ParentCollection Is Nothing Then
        Return m_ActivityRateLK
      Else
        Return ParentCollection.ActivityRateLK
      End If
    End Get
    Set
      If ChangePropertyValue(Of List(Of LKActivityRateViewModel))(m_ActivityRateLK, Value, "") Then RaisePropertyChanged("ActivityRate")
    End Set
  End Property
  ReadOnly Property AvailableActivityRateLK As List(Of LKActivityRateViewModel)
    Get
      Dim retLK = GetAvailableLK(Of LKActivityRateViewModel)()
      If retLK IsNot Nothing Then Return retLK.ToList

      Dim lklist = ActivityRateLK
      If lklist IsNot Nothing Then Return lklist.ToList

      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' The setter below assigns the field directly, without ChangePropertyValue or any change
  ''' notification. The Teacher, Pupil, School, Group and Centre lookups follow the same pattern.
  ''' </summary>
  Public Overloads Property ContactTagLK As List(Of LKContactTagViewModel)
    Get
      ' If ParentCollection is set (attached mode), return ParentCollection.ContactTagLK
      ' Otherwise, return the local collection
      ' The ViewModel is either attached (if ParentCollection is held in memory) or free-floating (local)
      If ParentCollection Is Nothing Then
        Return m_ContactTagLK
      Else
        Return ParentCollection.ContactTagLK
      End If
    End Get
    Set
      m_ContactTagLK = value
    End Set
  End Property
  ''' <summary>
  ''' Unlike the ChangePropertyValue-based lookups, this one skips GetAvailableLK and defers to the
  ''' parent's own filtered list when attached.
  ''' </summary>
  ReadOnly Property AvailableContactTagLK As List(Of LKContactTagViewModel)
    Get
      ' With a parent, filtering is the parent's responsibility. Only a standalone instance
      ' filters locally.
      If ParentCollection IsNot Nothing Then Return ParentCollection.AvailableContactTagLK
      ' A standalone instance keeps only Individual contact tags.
      Return ContactTagLK.Where(Function(vm) vm.ContactTagType = ContactTagModel.ContactTagTypeEnum.Individual).ToList
    End Get
  End Property
  Public Overloads Property TeacherLK As List(Of LKTeacherViewModel)
    Get
      ' If ParentCollection is set (attached mode), return ParentCollection.TeacherLK
      ' Otherwise, return the local collection
      ' The ViewModel is either attached (if ParentCollection is held in memory) or free-floating (local)
      If ParentCollection Is Nothing Then
        Return m_TeacherLK
      Else
        Return ParentCollection.TeacherLK
      End If
    End Get
    Set
      m_TeacherLK = value
    End Set
  End Property
  ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
    Get
      If ParentCollection IsNot Nothing Then Return ParentCollection.AvailableTeacherLK
      ' A standalone instance offers only non-archived teachers. Pupils and schools below are
      ' filtered the same way.
      Return TeacherLK.Where(Function(vm) Not vm.Archive).ToList
    End Get
  End Property
  Public Overloads Property PupilLK As List(Of LKPupilViewModel)
    Get
      ' If ParentCollection is set (attached mode), return ParentCollection.PupilLK
      ' Otherwise, return the local collection
      ' The ViewModel is either attached (if ParentCollection is held in memory) or free-floating (local)
      If ParentCollection Is Nothing Then
        Return m_PupilLK
      Else
        Return ParentCollection.PupilLK
      End If
    End Get
    Set
      m_PupilLK = value
    End Set
  End Property
  ReadOnly Property AvailablePupilLK As List(Of LKPupilViewModel)
    Get
      If ParentCollection IsNot Nothing Then Return ParentCollection.AvailablePupilLK
      Return PupilLK.Where(Function(vm) Not vm.Archive).ToList
    End Get
  End Property
  Public Overloads Property SchoolLK As List(Of LKSchoolViewModel)
    Get
      ' If ParentCollection is set (attached mode), return ParentCollection.SchoolLK
      ' Otherwise, return the local collection
      ' The ViewModel is either attached (if ParentCollection is held in memory) or free-floating (local)
      If ParentCollection Is Nothing Then
        Return m_SchoolLK
      Else
        Return ParentCollection.SchoolLK
      End If
    End Get
    Set
      m_SchoolLK = value
    End Set
  End Property
  ReadOnly Property AvailableSchoolLK As List(Of LKSchoolViewModel)
    Get
      If ParentCollection IsNot Nothing Then Return ParentCollection.AvailableSchoolLK
      Return SchoolLK.Where(Function(vm) Not vm.Archive).ToList
    End Get
  End Property
  Public Overloads Property GroupLK As List(Of LKGroupViewModel)
    Get
      ' If ParentCollection is set (attached mode), return ParentCollection.GroupLK
      ' Otherwise, return the local collection
      ' The ViewModel is either attached (if ParentCollection is held in memory) or free-floating (local)
      If ParentCollection Is Nothing Then
        Return m_GroupLK
      Else
        Return ParentCollection.GroupLK
      End If
    End Get
    Set
      m_GroupLK = value
    End Set
  End Property
  ReadOnly Property AvailableGroupLK As List(Of LKGroupViewModel)
    Get
      If ParentCollection IsNot Nothing Then Return ParentCollection.AvailableGroupLK
      ' Groups and centres are not filtered for a standalone instance, only copied.
      Return GroupLK.ToList
    End Get
  End Property
  Private m_MembershipIsExpanded As Boolean = True
  Public Overloads Property CentreLK As List(Of LKCentreViewModel)
    Get
      ' If ParentCollection is set (attached mode), return ParentCollection.CentreLK
      ' Otherwise, return the local collection
      ' The ViewModel is either attached (if ParentCollection is held in memory) or free-floating (local)
      If ParentCollection Is Nothing Then
        Return m_CentreLK
      Else
        Return ParentCollection.CentreLK
      End If
    End Get
    Set
      m_CentreLK = value
    End Set
  End Property
  ReadOnly Property AvailableCentreLK As List(Of LKCentreViewModel)
    Get
      If ParentCollection IsNot Nothing Then Return ParentCollection.AvailableCentreLK
      Return CentreLK.ToList
    End Get
  End Property

  ''' <summary>
  ''' Resolves the lookup row for the current ServiceType ID. When the parent collection belongs to
  ''' a ServiceTypeViewModel record card, that card's own lookup is returned instead. Otherwise the
  ''' matching row is cached in m_ServiceType_ServiceTypeLK.
  ''' </summary>
  Public Property ServiceType_ServiceTypeLK As LKServiceTypeViewModel
    Get
      ' GetType Is checks for an exact type match, so a record card whose type derives from
      ' ServiceTypeViewModel does not take this branch.
      If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(ServiceTypeViewModel) Then
        Return DirectCast(ParentCollection.ParentRecordCardViewModel, ServiceTypeViewModel).LKServiceTypeViewModel
      ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.ServiceTypeLK Is Nothing Then
        Return Nothing
      ElseIf ParentCollection Is Nothing AndAlso ServiceTypeLK Is Nothing Then
        Return Nothing
      Else
        ' The cache is rebuilt when it is empty or stale. Example: cached row ID 3 with
        ' ServiceType now 5 clears the cache and rescans. If no row has ID 5, the cache stays
        ' Nothing and every later read scans again.
        If m_ServiceType_ServiceTypeLK Is Nothing OrElse m_ServiceType_ServiceTypeLK.ID <> Me.ServiceType Then
          m_ServiceType_ServiceTypeLK = Nothing
          If ParentCollection IsNot Nothing Then
            ' The first row with a matching ID wins. Duplicate IDs after it are ignored.
            For Each lk In ParentCollection.ServiceTypeLK
              If lk.ID = Me.ServiceType Then
                m_ServiceType_ServiceTypeLK = lk
                Exit For
              End If
            Next
          Else
            For Each lk In ServiceTypeLK
              If lk.ID = Me.ServiceType Then
                m_ServiceType_ServiceTypeLK = lk
                Exit For
              End If
            Next
          End If
        End If
        Return m_ServiceType_ServiceTypeLK
      End If
    End Get
    Set
      ' Setting Nothing stores Nothing but leaves ServiceType unchanged, so the next read rescans
      ' and returns the row for the existing ID again.
      m_ServiceType_ServiceTypeLK = Value
      If m_ServiceType_ServiceTypeLK IsNot Nothing Then
        ' ServiceType is written and the record marked modified only when the ID actually differs.
        ' Reassigning the same row changes nothing.
        If Me.ServiceType <> m_ServiceType_ServiceTypeLK.ID Then
          Me.ServiceType = m_ServiceType_ServiceTypeLK.ID
          ' An attached hire flags its collection as modified, while a standalone one flags
          ' itself.
          If Me.Attached Then
            Me.ParentCollection.Modified = True
          Else
            Me.Modified = True
          End If
        End If
      End If
    End Set
  End Property
  ''' <summary>
  ''' Like the other ServiceType_ values, this returns a placeholder in the designer and Nothing
  ''' when no lookup row resolves.
  ''' </summary>
  Public ReadOnly Property ServiceType_DisplayName() As String
    Get
      If isDesignMode Then Return "(DisplayName)"
      Dim lk As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
      If lk Is Nothing Then Return Nothing
      Return lk.DisplayName
    End Get
  End Property
  <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
  Public ReadOnly Property ServiceType_ServiceTypeDsc() As String
    Get
      If isDesignMode Then Return "(ServiceTypeDsc Value)"
      Dim lk As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
      If lk Is Nothing Then Return Nothing
      Return lk.ServiceTypeDsc
    End Get
  End Property
  Public ReadOnly Property ServiceType_ServiceTypeDsc_Label() As String
    Get
      Dim retVal As String = ""
      If Not UserGetLabelDsc("ServiceType_ServiceTypeDsc", retVal) Then retVal = EnsembleViewModel.GetTextString("ServiceTypeDsc", "Service Type")
      Return retVal
    End Get
  End Property
  Public ReadOnly Property ServiceType_ServiceTypeDsc_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Search AndAlso Me.ServiceType_ServiceTypeDsc = "" Then Return False
        Case Else : Return False
      End Select
      Return True
    End Get
  End Property
  ''' <summary>
  ''' The value is a Byte taken from the resolved row's category.
  ''' </summary>
  <VSEditor("tblServiceType", "ServiceTypeCategory")>
  Public ReadOnly Property ServiceType_ServiceTypeCategory() As Byte
    Get
      If isDesignMode Then Return 1
      Dim lk As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
      ' Return Nothing in a Byte property yields 0. Since 0 is not in the Formatted table, an
      ' unresolved service type formats as "".
      If lk Is Nothing Then Return Nothing
      Return lk.ServiceTypeCategory
    End Get
  End Property
  ''' <summary>
  ''' A user-supplied format wins. Otherwise the byte is mapped through the table below, e.g. 6
  ''' gives "Hire" and 10 gives "Indirect Tuition", and any value not listed gives "".
  ''' </summary>
  Public ReadOnly Property ServiceType_ServiceTypeCategory_Formatted() As String
    Get
      Dim retVal As String = ""
      ' When UserGetFormattedValue returns True, its text is returned and the table below is
      ' skipped.
      If Not UserGetFormattedValue("ServiceType_ServiceTypeCategory", retVal) Then
        Select Case ServiceType_ServiceTypeCategory
          Case 1 : retVal = "Centre Direct Tuition"
          Case 10 : retVal = "Indirect Tuition"
          Case 2 : retVal = "Event"
          Case 3 : retVal = "School Direct Tuition"
          Case 4 : retVal = "Group Membership"
          Case 5 : retVal = "Audition"
          Case 6 : retVal = "Hire"
          Case 7 : retVal = "Exams Sessions"
          Case 8 : retVal = "Pupil 1 to 1 Tuition"
          Case 9 : retVal = "Study"
          Case Else : retVal = ""
        End Select

      End If
      Return retVal
    End Get
  End Property
  Public ReadOnly Property ServiceType_ServiceTypeCategory_Label() As String
    Get
      Dim retVal As String = ""
      If Not UserGetLabelDsc("ServiceType_ServiceTypeCategory", retVal) Then retVal = EnsembleViewModel.GetTextString("ServiceTypeCategory", "Service Type Category")
      Return retVal
    End Get
  End Property
  ''' <summary>
  ''' In this property's Automatic case both paths return True, so it is shown in every view mode,
  ''' unlike the text fields that hide when empty in Search mode.
  ''' </summary>
  Public ReadOnly Property ServiceType_ServiceTypeCategory_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeCategory")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then Return True
        Case Else : Return False
      End Select
      Return True
    End Get
  End Property
  ''' <summary>
  ''' Department is a nullable Guid, so an unresolved row gives a value with no HasValue rather than
  ''' an empty Guid.
  ''' </summary>
  <VSEditor("tblServiceType", "Department")>
  Public ReadOnly Property ServiceType_Department() As Guid?
    Get
      If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Dim lk As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
      If lk Is Nothing Then Return Nothing
      Return lk.Department
    End Get
  End Property
  Public ReadOnly Property ServiceType_Department_Label() As String
    Get
      Dim retVal As String = ""
      If Not UserGetLabelDsc("ServiceType_Department", retVal) Then retVal = EnsembleViewModel.GetTextString("Department", "Department")
      Return retVal
    End Get
  End Property
  Public ReadOnly Property ServiceType_Department_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_Department")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
          ' Because the value is nullable, emptiness is tested with HasValue instead of comparing
          ' with "".
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Search AndAlso Not Me.ServiceType_Department.HasValue Then Return False
        Case Else : Return False
      End Select
      Return True
    End Get
  End Property
  ''' <summary>
  ''' Terms URL, terms text, sender, reply address and enquiry number below each follow the same
  ''' pattern: resolve through ServiceType_ServiceTypeLK, return a placeholder in the designer, and
  ''' return Nothing when unresolved.
  ''' </summary>
  <VSEditor("tblServiceType", "TermsAndConditionsURL", MaxLength:=255)>
  Public ReadOnly Property ServiceType_TermsAndConditionsURL() As String
    Get
      If isDesignMode Then Return "(TermsAndConditionsURL Value)"
      Dim lk As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
      If lk Is Nothing Then Return Nothing
      Return lk.TermsAndConditionsURL
    End Get
  End Property
  Public ReadOnly Property ServiceType_TermsAndConditionsURL_Label() As String
    Get
      Dim retVal As String = ""
      If Not UserGetLabelDsc("ServiceType_TermsAndConditionsURL", retVal) Then retVal = EnsembleViewModel.GetTextString("TermsAndConditionsURL", "Terms And Conditions URL")
      Return retVal
    End Get
  End Property
  Public ReadOnly Property ServiceType_TermsAndConditionsURL_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditionsURL")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
          ' In Search mode a Nothing value compares equal to "" in VB, so an unresolved service
          ' type hides this field just like an empty one.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Search AndAlso Me.ServiceType_TermsAndConditionsURL = "" Then Return False
        Case Else : Return False
      End Select
      Return True
    End Get
  End Property
  ''' <summary>
  ''' The VSEditor attribute records the source table and column, and MaxLength gives the column's
  ''' declared length of 10000.
  ''' </summary>
  <VSEditor("tblServiceType", "TermsAndConditions", MaxLength:=10000)>
  Public ReadOnly Property ServiceType_TermsAndConditions() As String
    Get
      If isDesignMode Then Return "(TermsAndConditions Value)"
      Dim lk As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
      If lk Is Nothing Then Return Nothing
      Return lk.TermsAndConditions
    End Get
  End Property
  Public ReadOnly Property ServiceType_TermsAndConditions_Label() As String
    Get
      Dim retVal As String = ""
      If Not UserGetLabelDsc("ServiceType_TermsAndConditions", retVal) Then retVal = EnsembleViewModel.GetTextString("TermsAndConditions", "Terms And Conditions")
      Return retVal
    End Get
  End Property
  Public ReadOnly Property ServiceType_TermsAndConditions_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditions")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Search AndAlso Me.ServiceType_TermsAndConditions = "" Then Return False
        Case Else : Return False
      End Select
      Return True
    End Get
  End Property
  ''' <summary>
  ''' The value is read-only here. Changing it means changing the service type record, not the hire.
  ''' </summary>
  <VSEditor("tblServiceType", "FromEmail", MaxLength:=128)>
  Public ReadOnly Property ServiceType_FromEmail() As String
    Get
      If isDesignMode Then Return "(FromEmail Value)"
      Dim lk As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
      If lk Is Nothing Then Return Nothing
      Return lk.FromEmail
    End Get
  End Property
  Public ReadOnly Property ServiceType_FromEmail_Label() As String
    Get
      Dim retVal As String = ""
      If Not UserGetLabelDsc("ServiceType_FromEmail", retVal) Then retVal = EnsembleViewModel.GetTextString("FromEmail", "From Email")
      Return retVal
    End Get
  End Property
  Public ReadOnly Property ServiceType_FromEmail_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_FromEmail")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Search AndAlso Me.ServiceType_FromEmail = "" Then Return False
        Case Else : Return False
      End Select
      Return True
    End Get
  End Property
  <VSEditor("tblServiceType", "ReplyEmail", MaxLength:=128)>
  Public ReadOnly Property ServiceType_ReplyEmail() As String
    Get
      If isDesignMode Then Return "(ReplyEmail Value)"
      Dim lk As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
      If lk Is Nothing Then Return Nothing
      Return lk.ReplyEmail
    End Get
  End Property
  Public ReadOnly Property ServiceType_ReplyEmail_Label() As String
    Get
      Dim retVal As String = ""
      If Not UserGetLabelDsc("ServiceType_ReplyEmail", retVal) Then retVal = EnsembleViewModel.GetTextString("ReplyEmail", "Reply Email")
      Return retVal
    End Get
  End Property
  Public ReadOnly Property ServiceType_ReplyEmail_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_ReplyEmail")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Search AndAlso Me.ServiceType_ReplyEmail = "" Then Return False
        Case Else : Return False
      End Select
      Return True
    End Get
  End Property
  ''' <summary>
  ''' The attribute's MaxLength of 30 is the limit recorded for the source column.
  ''' </summary>
  <VSEditor("tblServiceType", "EnquiryTelNo", MaxLength:=30)>
  Public ReadOnly Property ServiceType_EnquiryTelNo() As String
    Get
      If isDesignMode Then Return "(EnquiryTelNo Value)"
      Dim lk As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
      If lk Is Nothing Then Return Nothing
      Return lk.EnquiryTelNo
    End Get
  End Property
  ''' <summary>
  ''' Only a caption exists for EnquiryTelNo in this class, with the default text "Enquiry Tel No".
  ''' </summary>
  Public ReadOnly Property ServiceType_EnquiryTelNo_Label() As String
    Get
      Dim retVal As String = ""
      If Not UserGetLabelDsc("ServiceType_EnquiryTelNo", retVal) Then retVal = EnsembleViewModel.GetTextString("EnquiryTelNo", "Enquiry Tel No")
      Return retVal
    End Get
  End Property

#End Region

End Class
