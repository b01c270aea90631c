' Wraps one unconfirmed-lesson model row for data binding. It exposes the activity plan, its
' description, the lesson time and the venue as bindable properties. Each field also has label,
' visibility and tooltip companions, and the lesson time has formatted-text and checkbox
' companions. Every setter writes through to ItemModel, raises change notifications, marks the
' model, the item and (when attached) the owning collection as modified, then reports the old
' value through PropertyModified. Companion properties first ask user-code hooks for an override
' and fall back to built-in defaults. The parent collection set at construction also supplies the
' parent updateable and container view models.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Core

Public Class Diary_SelectUnconfirmedLessonsByTeacherViewModel
  Inherits ListItemBaseViewModel

  Public ReadOnly Property ParentCollection As Diary_SelectUnconfirmedLessonsByTeacherViewModelCollection
    Get
      ' Casts the base ParentListCollection back to the typed collection; it gives Nothing when no
      ' collection was assigned, as happens when the constructor runs in design mode.
      Return DirectCast(Me.ParentListCollection, Diary_SelectUnconfirmedLessonsByTeacherViewModelCollection)
    End Get
  End Property

  Public Property ItemModel As Diary_SelectUnconfirmedLessonsByTeacherModel
    Get
      ' Typed view over ItemModelBase; if ItemModelBase holds any other model type, this
      ' DirectCast throws.
      Return DirectCast(ItemModelBase, Diary_SelectUnconfirmedLessonsByTeacherModel)
    End Get
    Set(value As Diary_SelectUnconfirmedLessonsByTeacherModel)
      ItemModelBase = value
    End Set
  End Property

  <VSEditor("tblActivityPlan", "ActivityPlan")> Public Property ActivityPlan() As Guid
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel Is Nothing Then Return Nothing
      Return ItemModel.ActivityPlan
    End Get
    Set(value As Guid)
      If Not ItemModel Is Nothing Then
        Dim oldValue = ItemModel.ActivityPlan
        ' Only an actual change raises PropertyChanged, but the modification steps below run on
        ' every assignment while a model exists, even when the value is unchanged.
        If ChangePropertyValue(ItemModel.ActivityPlan, value, "ActivityPlan") Then RaisePropertyChanged("ActivityPlan")
        ItemModel.MarkAsModified()
        ' The collection is flagged only when this item was created attached; a detached item
        ' changes without dirtying the list.
        If Attached Then ParentCollection.Modified = True
        Me.Modified = True
        ' oldValue was captured before ChangePropertyValue, so the hook receives the value from
        ' before this assignment.
        PropertyModified("ActivityPlan", oldValue)
      End If
    End Set
  End Property

  Public ReadOnly Property ActivityPlan_Label As String
    Get
      Dim theLabel As String = ""
      ' A user-code label override wins; otherwise the language lookup keyed by the property name
      ' is used, with the English text as its default.
      If UserGetLabelDsc("ActivityPlan", theLabel) Then Return theLabel
      Return XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_Visible As Boolean
    Get
      ' A user-code rule decides first; NotDefined leaves this field visible in every view mode.
      Select Case UserCodeCheckVisibility("ActivityPlan")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
          Dim x = Me.ViewMode
          Return True
      End Select
      ' Reached only for a check result outside the three handled values.
      Return False
    End Get
  End Property

  Public ReadOnly Property ActivityPlan_ToolTip As String
    Get
      Dim theToolTip = UserDefinedToolTip("ActivityPlan")
      ' An empty user tooltip falls back to the built-in prompt text.
      If theToolTip = "" Then theToolTip = "Enter ActivityPlan"
      Return theToolTip
    End Get
  End Property


  <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)> Public Property ActivityPlanDsc() As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(ActivityPlanDsc Value)"
      If ItemModel Is Nothing Then Return Nothing
      Return ItemModel.ActivityPlanDsc
    End Get
    Set(value As String)
      If value Is Nothing Then Exit Property 'Not allowed to set to null. Databound controls have a habbit of setting this when null values are passed.... Sometimes we need to catch it
      If Not ItemModel Is Nothing Then
        Dim oldValue = ItemModel.ActivityPlanDsc
        If ChangePropertyValue(ItemModel.ActivityPlanDsc, value, "ActivityPlanDsc") Then RaisePropertyChanged("ActivityPlanDsc")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Me.Modified = True
        PropertyModified("ActivityPlanDsc", oldValue)
      End If
    End Set
  End Property

  Public ReadOnly Property ActivityPlanDsc_Label As String
    Get
      Dim theLabel As String = ""
      If UserGetLabelDsc("ActivityPlanDsc", theLabel) Then Return theLabel
      Return XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
    End Get
  End Property

  Public ReadOnly Property ActivityPlanDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityPlanDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
          ' With no user rule, data-entry mode hides the description when it is empty or Nothing,
          ' since VB compares both as equal to ""; every other view mode shows it.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DataEntry Then
            If ActivityPlanDsc = "" Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property ActivityPlanDsc_ToolTip As String
    Get
      Dim theToolTip = UserDefinedToolTip("ActivityPlanDsc")
      If theToolTip = "" Then theToolTip = "Enter ActivityPlanDsc"
      Return theToolTip
    End Get
  End Property


  Public ReadOnly Property LessonTime_Formatted As String
    Get
      Dim theResult As String = ""
      ' A user-code formatted value wins; otherwise a missing date gives an empty string, and a
      ' set date is rendered as two-digit day, abbreviated month name and two-digit year in the
      ' current UI culture.
      If UserGetFormattedValue("LessonTime", theResult) Then Return theResult
      If LessonTime.HasValue Then theResult = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LessonTime)
      Return theResult
    End Get
  End Property

  <VSEditor("", "LessonTime")> Public Property LessonTime() As Nullable(Of Date)
    Get
      If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
      If ItemModel Is Nothing Then Return Nothing
      If Not ItemModel.LessonTime.HasValue Then Return Nothing
      Return ItemModel.LessonTime
    End Get
    Set(value As Nullable(Of Date))
      If Not ItemModel Is Nothing Then
        Dim oldValue = ItemModel.LessonTime
        ' The formatted text and visibility are refreshed as well because both depend on whether a
        ' date is present.
        If ChangePropertyValue(ItemModel.LessonTime, value, "LessonTime") Then
          RaisePropertyChanged("LessonTime")
          RaisePropertyChanged("LessonTime_Formatted")
          RaisePropertyChanged("LessonTime_Visible")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Me.Modified = True
        PropertyModified("LessonTime", oldValue)
      End If
    End Set
  End Property

  Public ReadOnly Property LessonTime_Label As String
    Get
      Dim theLabel As String = ""
      If UserGetLabelDsc("LessonTime", theLabel) Then Return theLabel
      Return XperiosLanguage.GetLanguageString("LessonTime", "Lesson Time")
    End Get
  End Property

  ''' <summary>
  ''' Backs a checkbox that toggles whether any lesson time is present.
  ''' </summary>
  Public Property LessonTime_IsChecked As Boolean
    Get
      Return LessonTime.HasValue
    End Get
    Set
      Dim oldValue = LessonTime.HasValue
      ' Assignment goes through the LessonTime setter, so its model update, flags and
      ' notifications all apply; checking sets today's date at midnight, replacing an existing
      ' time even when one was already set.
      If Not Value Then
        LessonTime = Nothing
      Else
        LessonTime = Date.Now.Date
      End If
      ' These notifications and the hook call run unconditionally, unlike the change-gated ones in
      ' LessonTime.
      RaisePropertyChanged("LessonTime_IsChecked")
      RaisePropertyChanged("LessonTime_Visible")
      PropertyModified("LessonTime_IsChecked", oldValue)
    End Set
  End Property

  Public ReadOnly Property LessonTime_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LessonTime")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
          ' With no user rule, data entry hides an unset lesson time; other view modes show the
          ' field.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DataEntry Then
            If Not LessonTime.HasValue Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property LessonTime_ToolTip As String
    Get
      Dim theToolTip = UserDefinedToolTip("LessonTime")
      If theToolTip = "" Then theToolTip = "Enter LessonTime"
      Return theToolTip
    End Get
  End Property


  <VSEditor("tblContact", "VenueName", MaxLength:=100)> Public Property VenueName() As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
      If ItemModel Is Nothing Then Return Nothing
      Return ItemModel.VenueName
    End Get
    Set(value As String)
      If value Is Nothing Then Exit Property 'Not allowed to set to null. Databound controls have a habbit of setting this when null values are passed.... Sometimes we need to catch it
      If Not ItemModel Is Nothing Then
        Dim oldValue = ItemModel.VenueName
        If ChangePropertyValue(ItemModel.VenueName, value, "VenueName") Then RaisePropertyChanged("VenueName")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Me.Modified = True
        PropertyModified("VenueName", oldValue)
      End If
    End Set
  End Property

  Public ReadOnly Property VenueName_Label As String
    Get
      Dim theLabel As String = ""
      If UserGetLabelDsc("VenueName", theLabel) Then Return theLabel
      Return XperiosLanguage.GetLanguageString("VenueName", "Venue Name")
    End Get
  End Property

  Public ReadOnly Property VenueName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueName")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotDefined
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DataEntry Then
            ' Same rule as the description: an empty venue is hidden in data-entry mode and shown
            ' otherwise.
            If VenueName = "" Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property VenueName_ToolTip As String
    Get
      Dim theToolTip = UserDefinedToolTip("VenueName")
      If theToolTip = "" Then theToolTip = "Enter VenueName"
      Return theToolTip
    End Get
  End Property


  Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
    Get
      ' Nothing when the item has no collection, which is the case for items built in design mode.
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentUpdateableViewModel
    End Get
  End Property

  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentContainerViewModel
    End Get
  End Property


  ''' <summary>
  ''' The collection's Add and list load both call this with Attach set to True, so each item
  ''' registers itself in VmList.
  ''' </summary>
  Public Sub New(ParentCollection As Diary_SelectUnconfirmedLessonsByTeacherViewModelCollection, Attach As Boolean)
    'The second parameter is just a fudge to distinguish from the dependancy sub.
    If Not Bootstrapper.IsDesignMode Then
      ' The collection is assigned before Attached and the VmList add because ParentCollection
      ' reads it back from ParentListCollection.
      Me.ParentListCollection = ParentCollection 'this will attach the list
      Me.Attached = Attach
      If Attach Then
        Me.ParentCollection.VmList.Add(Me)
      End If
    End If
    ' The item type and the initialisation calls run in design mode as well, after the parent
    ' wiring has been skipped.
    ItemTypeDsc = "Diary_SelectUnconfirmedLessonsByTeachers"
    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub


  ''' <summary>
  ''' Builds a sample item for designers; in design mode the constructor skips the wiring, so the
  ''' fresh collection stays empty, and an empty model is assigned afterwards.
  ''' </summary>
  Public Shared ReadOnly Property Diary_SelectUnconfirmedLessonsByTeacherViewModel_DesignMode As Diary_SelectUnconfirmedLessonsByTeacherViewModel
    Get
      Dim theViewModel As New Diary_SelectUnconfirmedLessonsByTeacherViewModel(New Diary_SelectUnconfirmedLessonsByTeacherViewModelCollection, True)
      Dim theModel As New Diary_SelectUnconfirmedLessonsByTeacherModel
      theViewModel.ItemModelBase = theModel
      Return theViewModel
    End Get
  End Property

End Class
