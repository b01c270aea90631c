' Wraps a single SLA request change record for binding, with three editable fields and a set of
' read-only fields taken from the related activity and activity plan. Each editable getter reads
' from ItemModel when one is present, falls back to the lookup view model otherwise, and returns a
' placeholder in design mode. Each setter writes into ItemModel, raises change notifications, and
' marks the item, this view model and (when attached) the parent collection as modified. Every
' field also has _Label, _Visible and sometimes _ToolTip companions, which check the user's
' customisation first and then the language defaults. The constructor links to the parent
' collection before InitialiseViewModel runs.
Imports System.ComponentModel
Imports Tortenix.Xperios.Common
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class SLARequestChangeViewModel

#Region "ViewModelBase"

  ''' <summary>
  ''' Stores the parent links, models and flags before InitialiseViewModel runs, so initialisation
  ''' can rely on all of them. A null ParentCollection is tolerated when reading ParentViewModel,
  ''' but not when Attach is True.
  ''' </summary>
  Public Sub New(ByVal ParentCollection As SLARequestChangeViewModelCollection,
                 ByVal Attach As Boolean,
                 ByVal ItemModel As IBaseModel,
                 Optional ByVal LKViewModel As ILKBaseViewModel = Nothing,
                 Optional ByVal ComplexViewModel As Boolean = False)
    ParentListCollection = ParentCollection
    ' The null-conditional makes ParentViewModel Nothing for a free-standing view model that has
    ' no collection.
    ParentViewModel = ParentCollection?.ParentViewModel
    ItemModelBase = ItemModel
    Me.LKViewModel = LKViewModel

    Me.Attached = Attach
    Me.ComplexViewModel = ComplexViewModel

    ' Registering in VmList happens only when Attach is True, and the call is unguarded, so
    ' attaching requires a non-null collection. The same Attached flag later decides whether
    ' setters mark the collection as modified.
    If Attach Then Me.ParentCollection.VmList.Add(Me)

    ItemTypeDsc = "SLARequestChanges"

    ' Runs last, after ItemTypeDsc and every parent and model reference have been assigned.
    InitialiseViewModel()

  End Sub

#End Region

  ''' <summary>
  ''' RequiredWeekStart is editable and backed by ItemModel. The lookup fallback makes it readable
  ''' on rows loaded only as lookup data, but writes are ignored in that case.
  ''' </summary>
  <VSEditor("tblSLARequestChange", "RequiredWeekStart")>
  Public Property RequiredWeekStart As Date
    Get
      ' In design mode a literal date string is returned; VB converts it to Date implicitly, so
      ' designers show a fixed sample value.
      If Bootstrapper.IsDesignMode Then
        Return "01-Jan-2000"
      Else
        ' ItemModel wins over the lookup. If neither exists, the getter ends without a Return and
        ' VB yields the default Date, which is Nothing.
        If ItemModel IsNot Nothing Then
          Return ItemModel.RequiredWeekStart
        ElseIf LKSLARequestChangeViewModel IsNot Nothing Then
          Return LKSLARequestChangeViewModel.GetValue(Of Date)("RequiredWeekStart")
        End If
      End If
    End Get
    Set(ByVal value As Date)
      ' Without an ItemModel the setter does nothing at all: no notification, no modified flags
      ' and no PropertyModified call.
      If ItemModel IsNot Nothing Then
        ' The old value is captured before ChangePropertyValue runs, so PropertyModified receives
        ' the value that was there before the assignment.
        Dim oldValue As DateTime = ItemModel.RequiredWeekStart
        Dim RequiredWeekStartChanged As Boolean = ChangePropertyValue(ItemModel.RequiredWeekStart, value, "RequiredWeekStart")
        ' Notifications fire only on a real change. The _Formatted name is raised as well, so any
        ' binding to a formatted version of this date also refreshes.
        If RequiredWeekStartChanged Then
          RaisePropertyChanged("RequiredWeekStart")
          RaisePropertyChanged("RequiredWeekStart_Formatted")
        End If
        ' Marking the model, the collection and this view model as modified happens even when
        ' ChangePropertyValue reports no change, so assigning the same date still flags the record
        ' as modified.
        ItemModel.MarkAsModified()

        ' Only attached view models push the modified state up to the collection; detached ones
        ' mark only themselves.
        If Attached Then ParentCollection.Modified = True
        Modified = True

        ' Reports the field name and its prior value. The True argument is passed identically by
        ' every setter in this class.
        PropertyModified(Of DateTime)("RequiredWeekStart", oldValue, True)
      End If

    End Set
  End Property

  Public ReadOnly Property RequiredWeekStart_Label As String
    Get

      Dim LabelInfo As String = ""
      ' UserGetLabelDsc fills LabelInfo when a user-defined label exists and returns True.
      ' Otherwise the language table is asked for key "RequiredWeekStart", with the English text
      ' as the default.
      If Not UserGetLabelDsc("RequiredWeekStart", LabelInfo) Then
        LabelInfo = XperiosLanguage.GetLanguageString("RequiredWeekStart", "Required Week Start")
      End If
      Return LabelInfo

    End Get

  End Property

  ''' <summary>
  ''' Resolves visibility in two stages: an explicit user Show or Hide wins outright, and only
  ''' Notspecified falls through to the view-mode rule below.
  ''' </summary>
  Public ReadOnly Property RequiredWeekStart_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("RequiredWeekStart")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode()
            Case ViewModeEnum.VIEW_MODE_VIEW
              ' In view mode an unset date is hidden. Comparing with Nothing tests against the
              ' default Date, so a record whose date was never filled in hides the field, while
              ' edit modes always show it.
              If RequiredWeekStart = Nothing Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select

      ' Reached only if the user check returns a value other than the three handled cases, and
      ' treats such a value as hidden.
      Return False

    End Get

  End Property

  Public ReadOnly Property RequiredWeekStart_ToolTip As String
    Get

      Dim ToolTip As String = UserDefinedToolTip("RequiredWeekStart")

      ' An empty result from UserDefinedToolTip means no user tooltip exists, so the language key
      ' with the "_ToolTip" suffix and its English default are used instead.
      If ToolTip = "" Then
        ToolTip = XperiosLanguage.GetLanguageString("RequiredWeekStart_ToolTip", "Enter Required Week Start")
      End If

      Return ToolTip

    End Get
  End Property

  ''' <summary>
  ''' SchoolID follows the same read, write and modified-flag pattern as RequiredWeekStart, but
  ''' holds a Guid.
  ''' </summary>
  <VSEditor("tblSLARequestChange", "SchoolID")>
  Public Property SchoolID As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.SchoolID
        ElseIf LKSLARequestChangeViewModel IsNot Nothing Then
          Return LKSLARequestChangeViewModel.GetValue(Of Guid)("SchoolID")
        End If
      End If
    End Get
    Set(ByVal value As Guid)
      If ItemModel IsNot Nothing Then
        Dim oldValue As Guid = ItemModel.SchoolID
        Dim SchoolIDChanged As Boolean = ChangePropertyValue(ItemModel.SchoolID, value, "SchoolID")
        If SchoolIDChanged Then
          RaisePropertyChanged("SchoolID")
          ' Also raises SchoolID_SchoolIDLK, so a binding under that name refreshes whenever the
          ' school changes.
          RaisePropertyChanged("SchoolID_SchoolIDLK")
        End If
        ItemModel.MarkAsModified()

        If Attached Then ParentCollection.Modified = True
        Modified = True

        PropertyModified(Of Guid)("SchoolID", oldValue, True)
      End If

    End Set
  End Property

  Public ReadOnly Property SchoolID_Label As String
    Get

      Dim LabelInfo As String = ""
      If Not UserGetLabelDsc("SchoolID", LabelInfo) Then
        LabelInfo = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
      End If
      Return LabelInfo

    End Get

  End Property

  Public ReadOnly Property SchoolID_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("SchoolID")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          ' The inner Select has only Case Else, so unless the user overrides it, SchoolID is
          ' shown in every view mode, including view mode when empty.
          Select Case ViewMode()
            Case Else
              Return True
          End Select
      End Select

      Return False

    End Get

  End Property

  Public ReadOnly Property SchoolID_ToolTip As String
    Get

      Dim ToolTip As String = UserDefinedToolTip("SchoolID")

      If ToolTip = "" Then
        ToolTip = XperiosLanguage.GetLanguageString("SchoolID_ToolTip", "Enter School ID")
      End If

      Return ToolTip

    End Get
  End Property

  ''' <summary>
  ''' SLARequestChange is the record's own Guid, editable through ItemModel like the other two
  ''' fields.
  ''' </summary>
  <VSEditor("tblSLARequestChange", "SLARequestChange")>
  Public Property SLARequestChange As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.SLARequestChange
        ElseIf LKSLARequestChangeViewModel IsNot Nothing Then
          ' The lookup fallback reads key "ID", not "SLARequestChange", so on lookup-only rows
          ' this property returns the lookup's ID value.
          Return LKSLARequestChangeViewModel.GetValue(Of Guid)("ID")
        End If
      End If
    End Get
    Set(ByVal value As Guid)
      If ItemModel IsNot Nothing Then
        Dim oldValue As Guid = ItemModel.SLARequestChange
        Dim SLARequestChangeChanged As Boolean = ChangePropertyValue(ItemModel.SLARequestChange, value, "SLARequestChange")
        If SLARequestChangeChanged Then
          ' Only the field itself is re-notified; no companion property is raised for this one.
          RaisePropertyChanged("SLARequestChange")
        End If
        ItemModel.MarkAsModified()

        If Attached Then ParentCollection.Modified = True
        Modified = True

        PropertyModified(Of Guid)("SLARequestChange", oldValue, True)
      End If

    End Set
  End Property

  Public ReadOnly Property SLARequestChange_Label As String
    Get

      Dim LabelInfo As String = ""
      If Not UserGetLabelDsc("SLARequestChange", LabelInfo) Then
        LabelInfo = XperiosLanguage.GetLanguageString("SLARequestChange", "SLARequest Change")
      End If
      Return LabelInfo

    End Get

  End Property

  ''' <summary>
  ''' As with SchoolID, visibility ignores the view mode unless the user overrides it.
  ''' </summary>
  Public ReadOnly Property SLARequestChange_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("SLARequestChange")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode()
            Case Else
              Return True
          End Select
      End Select

      Return False

    End Get

  End Property

  Public ReadOnly Property SLARequestChange_ToolTip As String
    Get

      Dim ToolTip As String = UserDefinedToolTip("SLARequestChange")

      If ToolTip = "" Then
        ToolTip = XperiosLanguage.GetLanguageString("SLARequestChange_ToolTip", "Enter SLARequest Change")
      End If

      Return ToolTip

    End Get
  End Property

  ''' <summary>
  ''' Returns LKViewModel, declared as ILKBaseViewModel, as the concrete lookup type through VB's
  ''' implicit conversion. The getters above depend on this when ItemModel is Nothing.
  ''' </summary>
  Public ReadOnly Property LKSLARequestChangeViewModel As LKSLARequestChangeViewModel
    Get
      Return LKViewModel
    End Get
  End Property

  ''' <summary>
  ''' Delegates to the parent collection. A view model without a collection has no root and returns
  ''' Nothing.
  ''' </summary>
  Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
    Get
      Return ParentCollection?.RootViewModel()
    End Get
  End Property

  ''' <summary>
  ''' Replaces any existing LKViewModel with a fresh lookup view model that wraps a new, empty
  ''' lookup model.
  ''' </summary>
  Protected Overrides Sub InitLookupViewModel()
    Dim lvm As New LKSLARequestChangeViewModel
    lvm.LKSLARequestChangeModel = New LKSLARequestChangeModel

    LKViewModel = lvm
  End Sub

#Region "LK - SLARequestChangeViewModel_Activity_LK"

  ''' <summary>
  ''' Activity lookup list used for picking and filtering activities.
  ''' </summary>
  Public Property ActivityLK As List(Of LKActivityViewModel)
    Get
      ' When a parent collection exists, its shared list is returned and m_ActivityLK is ignored.
      ' A value assigned through the setter is therefore only seen by view models that have no
      ' collection.
      If ParentCollection IsNot Nothing Then Return ParentCollection.ActivityLK

      Return m_ActivityLK
    End Get
    Set(ByVal value As List(Of LKActivityViewModel))

      ' The change goes into the local m_ActivityLK field with an empty property name. The
      ' notification raised is "Activity", not "ActivityLK".
      If ChangePropertyValue(m_ActivityLK, value, "") Then
        RaisePropertyChanged("Activity")
      End If
    End Set
  End Property


  ''' <summary>
  ''' Builds the list of activities offered for selection, preferring GetAvailableLK and falling
  ''' back to filtering the full ActivityLK list.
  ''' </summary>
  Public ReadOnly Property AvailableActivityLK() As List(Of LKActivityViewModel)
    Get
      ' A non-null result from GetAvailableLK is copied with ToList, so every read returns a new
      ' list object.
      Dim result = GetAvailableLK(Of LKActivityViewModel)()
      If result IsNot Nothing Then Return result.ToList
      ' FilterLookup is asked to narrow ActivityLK under the key "Activity". When there is no list
      ' at all, the property returns Nothing rather than an empty list.
      If ActivityLK IsNot Nothing Then Return FilterLookup(Of LKActivityViewModel)("Activity", ActivityLK) Else Return Nothing
    End Get
  End Property

#End Region

#Region "LK - SLARequestChangeViewModel_Activity_LK, ActivityDsc"
  <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
  Public ReadOnly Property Activity_ActivityDsc As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(ActivityDsc Value)"

      ' The null-conditional returns Nothing when no activity lookup entry is available, so the
      ' description can be Nothing as well as empty.
      Return Activity_ActivityLK?.ActivityDsc

    End Get
  End Property

  Public ReadOnly Property Activity_ActivityDsc_Label As String
    Get

      Dim LabelInfo As String = ""
      If Not UserGetLabelDsc("Activity_ActivityDsc", LabelInfo) Then
        LabelInfo = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
      End If
      Return LabelInfo

    End Get
  End Property

  Public ReadOnly Property Activity_ActivityDsc_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("Activity_ActivityDsc")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode()
            Case ViewModeEnum.VIEW_MODE_VIEW
              ' VB string equality treats Nothing as equal to "", so this hides the field in view
              ' mode both when the description is blank and when there is no activity entry.
              If Activity_ActivityDsc = "" Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select

      Return False

    End Get

  End Property
#End Region

#Region "LK - SLARequestChangeViewModel_Activity_LK, ActivityGroup"
  ''' <summary>
  ''' Activity_ fields are read-only and come from Activity_ActivityLK, not from ItemModel, so they
  ''' never raise modified state.
  ''' </summary>
  <VSEditor("tblActivity", "ActivityGroup")>
  Public ReadOnly Property Activity_ActivityGroup As Guid
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      Return Activity_ActivityLK?.ActivityGroup

    End Get
  End Property

  Public ReadOnly Property Activity_ActivityGroup_Label As String
    Get

      Dim LabelInfo As String = ""
      If Not UserGetLabelDsc("Activity_ActivityGroup", LabelInfo) Then
        LabelInfo = XperiosLanguage.GetLanguageString("ActivityGroup", "Activity Group")
      End If
      Return LabelInfo

    End Get

  End Property

  Public ReadOnly Property Activity_ActivityGroup_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("Activity_ActivityGroup")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode()
            Case Else
              Return True
          End Select
      End Select

      Return False

    End Get

  End Property

#End Region

#Region "LK - SLARequestChangeViewModel_Activity_LK, ResourceGroup"
  ''' <summary>
  ''' Nullable Guid, so a missing resource group, or a missing activity entry through ?., comes
  ''' through as Nothing.
  ''' </summary>
  <VSEditor("tblActivity", "ResourceGroup")>
  Public ReadOnly Property Activity_ResourceGroup As Guid?
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      Return Activity_ActivityLK?.ResourceGroup

    End Get
  End Property

  Public ReadOnly Property Activity_ResourceGroup_Label As String
    Get

      Dim LabelInfo As String = ""
      If Not UserGetLabelDsc("Activity_ResourceGroup", LabelInfo) Then
        LabelInfo = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
      End If
      Return LabelInfo

    End Get
  End Property

  Public ReadOnly Property Activity_ResourceGroup_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("Activity_ResourceGroup")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode()
            Case ViewModeEnum.VIEW_MODE_VIEW
              ' For nullable fields the view-mode check uses Is Nothing, so only an absent value
              ' hides the field; any Guid value shows it.
              If Activity_ResourceGroup Is Nothing Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select

      Return False

    End Get

  End Property

#End Region

#Region "LK - SLARequestChangeViewModel_Activity_LK, RequiresSubjects"
  ''' <summary>
  ''' Read-only flag taken from the activity entry. Its visibility ignores the view mode, since a
  ''' Boolean has no empty state to hide.
  ''' </summary>
  <VSEditor("tblActivity", "RequiresSubjects")>
  Public ReadOnly Property Activity_RequiresSubjects As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False

      Return Activity_ActivityLK?.RequiresSubjects

    End Get
  End Property

  Public ReadOnly Property Activity_RequiresSubjects_Label As String
    Get

      Dim LabelInfo As String = ""
      If Not UserGetLabelDsc("Activity_RequiresSubjects", LabelInfo) Then
        LabelInfo = XperiosLanguage.GetLanguageString("RequiresSubjects", "Requires Subjects")
      End If
      Return LabelInfo

    End Get

  End Property

  Public ReadOnly Property Activity_RequiresSubjects_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("Activity_RequiresSubjects")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode()
            Case Else
              Return True
          End Select
      End Select

      Return False

    End Get

  End Property

#End Region

#Region "LK - SLARequestChangeViewModel_Activity_LK, ReportDiscipline"
  <VSEditor("tblActivity", "ReportDiscipline")>
  Public ReadOnly Property Activity_ReportDiscipline As Guid?
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      Return Activity_ActivityLK?.ReportDiscipline

    End Get
  End Property

  Public ReadOnly Property Activity_ReportDiscipline_Label As String
    Get

      Dim LabelInfo As String = ""
      If Not UserGetLabelDsc("Activity_ReportDiscipline", LabelInfo) Then
        LabelInfo = XperiosLanguage.GetLanguageString("ReportDiscipline", "Report Discipline")
      End If
      Return LabelInfo

    End Get
  End Property

  Public ReadOnly Property Activity_ReportDiscipline_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("Activity_ReportDiscipline")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode()
            Case ViewModeEnum.VIEW_MODE_VIEW
              If Activity_ReportDiscipline Is Nothing Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select

      Return False

    End Get

  End Property

#End Region

#Region "LK - SLARequestChangeViewModel_Activity_LK, Archive"
  ''' <summary>
  ''' Archive has label and visibility companions only in this class; both use the
  ''' "Activity_Archive" customisation key.
  ''' </summary>
  Public ReadOnly Property Activity_Archive_Label As String
    Get

      Dim LabelInfo As String = ""
      If Not UserGetLabelDsc("Activity_Archive", LabelInfo) Then
        LabelInfo = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
      Return LabelInfo

    End Get

  End Property

  ''' <summary>
  ''' Visibility depends only on the user override. Notspecified always shows it.
  ''' </summary>
  Public ReadOnly Property Activity_Archive_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("Activity_Archive")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode()
            Case Else
              Return True
          End Select
      End Select

      Return False

    End Get

  End Property

#End Region

#Region "LK - SLARequestChangeViewModel_Activity_LK, ActivityGroupDsc"
  ''' <summary>
  ''' Comes from the activity entry even though the attribute names tblActivityGroup. It uses the
  ''' same empty-or-Nothing hiding rule as Activity_ActivityDsc.
  ''' </summary>
  <VSEditor("tblActivityGroup", "ActivityGroupDsc", MaxLength:=30)>
  Public ReadOnly Property Activity_ActivityGroupDsc As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(ActivityGroupDsc Value)"

      Return Activity_ActivityLK?.ActivityGroupDsc

    End Get
  End Property

  Public ReadOnly Property Activity_ActivityGroupDsc_Label As String
    Get

      Dim LabelInfo As String = ""
      If Not UserGetLabelDsc("Activity_ActivityGroupDsc", LabelInfo) Then
        LabelInfo = XperiosLanguage.GetLanguageString("ActivityGroupDsc", "Activity Group")
      End If
      Return LabelInfo

    End Get
  End Property

  Public ReadOnly Property Activity_ActivityGroupDsc_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("Activity_ActivityGroupDsc")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode()
            Case ViewModeEnum.VIEW_MODE_VIEW
              If Activity_ActivityGroupDsc = "" Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select

      Return False

    End Get

  End Property
#End Region

#Region "LK - SLARequestChangeViewModel_Activity_LK, TeacherActivityTypeDsc"
  ''' <summary>
  ''' Teacher activity type description, again read through the activity entry. View mode hides it
  ''' when it is blank or missing.
  ''' </summary>
  <VSEditor("tblTeacherActivityType", "TeacherActivityTypeDsc", MaxLength:=100)>
  Public ReadOnly Property Activity_TeacherActivityTypeDsc As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(TeacherActivityTypeDsc Value)"

      Return Activity_ActivityLK?.TeacherActivityTypeDsc

    End Get
  End Property

  Public ReadOnly Property Activity_TeacherActivityTypeDsc_Label As String
    Get

      Dim LabelInfo As String = ""
      If Not UserGetLabelDsc("Activity_TeacherActivityTypeDsc", LabelInfo) Then
        LabelInfo = XperiosLanguage.GetLanguageString("TeacherActivityTypeDsc", "Teacher Activity Type")
      End If
      Return LabelInfo

    End Get
  End Property

  Public ReadOnly Property Activity_TeacherActivityTypeDsc_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("Activity_TeacherActivityTypeDsc")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode()
            Case ViewModeEnum.VIEW_MODE_VIEW
              If Activity_TeacherActivityTypeDsc = "" Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select

      Return False

    End Get

  End Property
#End Region

#Region "LK - SLARequestChangeViewModel_Activity_LK, TeacherActivityCategory"
  ''' <summary>
  ''' Integer category taken from the activity entry. In design mode it is fixed at 1, so the field
  ''' stays visible on design surfaces.
  ''' </summary>
  <VSEditor("tblTeacherActivityType", "TeacherActivityCategory")>
  Public ReadOnly Property Activity_TeacherActivityCategory As Integer
    Get
      If Bootstrapper.IsDesignMode Then Return 1

      Return Activity_ActivityLK?.TeacherActivityCategory

    End Get
  End Property

  Public ReadOnly Property Activity_TeacherActivityCategory_Label As String
    Get

      Dim LabelInfo As String = ""
      If Not UserGetLabelDsc("Activity_TeacherActivityCategory", LabelInfo) Then
        LabelInfo = XperiosLanguage.GetLanguageString("TeacherActivityCategory", "Teacher Activity Category")
      End If
      Return LabelInfo

    End Get
  End Property

  Public ReadOnly Property Activity_TeacherActivityCategory_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("Activity_TeacherActivityCategory")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode()
            Case ViewModeEnum.VIEW_MODE_VIEW
              ' For an Integer, comparing with Nothing means comparing with 0. For example, a
              ' category of 0 is hidden in view mode, while a category of 2 is shown.
              If Activity_TeacherActivityCategory = Nothing Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select

      Return False

    End Get

  End Property

#End Region

#Region "LK - SLARequestChangeViewModel_Plan_LK, ActivityPlanDsc"
  ''' <summary>
  ''' ActivityPlan_ fields are read-only values taken from ActivityPlan_ActivityPlanLK. When no plan
  ''' entry exists they come back as Nothing.
  ''' </summary>
  <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
  Public ReadOnly Property ActivityPlan_ActivityPlanDsc As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(ActivityPlanDsc Value)"

      Return ActivityPlan_ActivityPlanLK?.ActivityPlanDsc

    End Get
  End Property

  Public ReadOnly Property ActivityPlan_ActivityPlanDsc_Label As String
    Get

      Dim LabelInfo As String = ""
      If Not UserGetLabelDsc("ActivityPlan_ActivityPlanDsc", LabelInfo) Then
        LabelInfo = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
      End If
      Return LabelInfo

    End Get
  End Property

  Public ReadOnly Property ActivityPlan_ActivityPlanDsc_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("ActivityPlan_ActivityPlanDsc")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode()
            Case ViewModeEnum.VIEW_MODE_VIEW
              If ActivityPlan_ActivityPlanDsc = "" Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select

      Return False

    End Get

  End Property
#End Region

#Region "LK - SLARequestChangeViewModel_Plan_LK, ServiceType"
  ''' <summary>
  ''' Non-nullable Guid with no view-mode rule, so it is shown whenever the user has not hidden it.
  ''' </summary>
  <VSEditor("tblActivityPlan", "ServiceType")>
  Public ReadOnly Property ActivityPlan_ServiceType As Guid
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      Return ActivityPlan_ActivityPlanLK?.ServiceType

    End Get
  End Property

  Public ReadOnly Property ActivityPlan_ServiceType_Label As String
    Get

      Dim LabelInfo As String = ""
      If Not UserGetLabelDsc("ActivityPlan_ServiceType", LabelInfo) Then
        LabelInfo = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
      End If
      Return LabelInfo

    End Get
  End Property

  Public ReadOnly Property ActivityPlan_ServiceType_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("ActivityPlan_ServiceType")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode()
            Case Else
              Return True
          End Select
      End Select

      Return False

    End Get

  End Property

#End Region

#Region "LK - SLARequestChangeViewModel_Plan_LK, Debtor"
  ''' <summary>
  ''' Nullable, so the view-mode check below hides the field only when no debtor value is present.
  ''' </summary>
  <VSEditor("tblActivityPlan", "Debtor")>
  Public ReadOnly Property ActivityPlan_Debtor As Guid?
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      Return ActivityPlan_ActivityPlanLK?.Debtor

    End Get
  End Property

  Public ReadOnly Property ActivityPlan_Debtor_Label As String
    Get

      Dim LabelInfo As String = ""
      If Not UserGetLabelDsc("ActivityPlan_Debtor", LabelInfo) Then
        LabelInfo = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
      End If
      Return LabelInfo

    End Get
  End Property

  Public ReadOnly Property ActivityPlan_Debtor_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("ActivityPlan_Debtor")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode()
            Case ViewModeEnum.VIEW_MODE_VIEW
              If ActivityPlan_Debtor Is Nothing Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select

      Return False

    End Get

  End Property

#End Region

#Region "LK - SLARequestChangeViewModel_Plan_LK, ContactCategory"
  ''' <summary>
  ''' Integer contact category. Like TeacherActivityCategory, it shows 1 in design mode.
  ''' </summary>
  <VSEditor("tblActivityPlan", "ContactCategory")>
  Public ReadOnly Property ActivityPlan_ContactCategory As Integer
    Get
      If Bootstrapper.IsDesignMode Then Return 1

      Return ActivityPlan_ActivityPlanLK?.ContactCategory

    End Get
  End Property

  Public ReadOnly Property ActivityPlan_ContactCategory_Label As String
    Get

      Dim LabelInfo As String = ""
      If Not UserGetLabelDsc("ActivityPlan_ContactCategory", LabelInfo) Then
        LabelInfo = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
      End If
      Return LabelInfo

    End Get
  End Property

  Public ReadOnly Property ActivityPlan_ContactCategory_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("ActivityPlan_ContactCategory")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode()
            Case ViewModeEnum.VIEW_MODE_VIEW
              ' A contact category of 0 counts as Nothing and is hidden in view mode; any other
              ' number is shown.
              If ActivityPlan_ContactCategory = Nothing Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select

      Return False

    End Get

  End Property

#End Region

#Region "LK - SLARequestChangeViewModel_Plan_LK, VenueID"
  ''' <summary>
  ''' Nullable venue Guid. In view mode it is hidden when absent, including when no plan entry
  ''' exists.
  ''' </summary>
  <VSEditor("tblActivityPlan", "VenueID")>
  Public ReadOnly Property ActivityPlan_VenueID As Guid?
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      Return ActivityPlan_ActivityPlanLK?.VenueID

    End Get
  End Property

  Public ReadOnly Property ActivityPlan_VenueID_Label As String
    Get

      Dim LabelInfo As String = ""
      If Not UserGetLabelDsc("ActivityPlan_VenueID", LabelInfo) Then
        LabelInfo = XperiosLanguage.GetLanguageString("VenueID", "Venue ID")
      End If
      Return LabelInfo

    End Get
  End Property

  Public ReadOnly Property ActivityPlan_VenueID_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("ActivityPlan_VenueID")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          Select Case ViewMode()
            Case ViewModeEnum.VIEW_MODE_VIEW
              If ActivityPlan_VenueID Is Nothing Then Return False Else Return True
            Case Else
              Return True
          End Select
      End Select

      Return False

    End Get

  End Property

#End Region

End Class
