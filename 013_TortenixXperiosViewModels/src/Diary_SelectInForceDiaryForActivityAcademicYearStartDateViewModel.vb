' Wraps one diary row model (activity plan, year, contact, day number, entry type, identifier,
' duration, service category and start time) as a bindable list item, and gives each field a
' matching label, visibility flag and tooltip. Each value setter writes through
' ChangePropertyValue into ItemModel and raises change notifications. It then marks the model,
' this item and, when attached, the parent collection as modified, and passes the old value to
' PropertyModified. Labels, tooltips, visibility and formatting first ask user hooks keyed by the
' field name and fall back to built-in defaults. In design mode the getters return fixed sample
' values and the constructor leaves the parent collection alone.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' The field name strings passed to the hooks, ChangePropertyValue and RaisePropertyChanged must
''' match the property names exactly, because bound views and user hooks find fields by name.
''' </summary>
Public Class Diary_SelectInForceDiaryForActivityAcademicYearStartDateViewModel : Inherits ListItemBaseViewModel


  ''' <summary>
  ''' Creates a ItemViewModel to a <see cref="Diary_SelectInForceDiaryForActivityAcademicYearStartDateViewModelCollection"/>, optionally; <paramref name="Attach"/> the ItemViewModel to the
  ''' <see cref="Diary_SelectInForceDiaryForActivityAcademicYearStartDateViewModelCollection"/>. The ItemViewModel MUST be attached to the
  ''' <paramref name="ParentCollection"/> for List Items and Child Items
  ''' </summary>
  ''' <param name="ParentCollection">The ViewModelCollection to which the BaseViewModel will be added.  If Attach 
  ''' is True, then the BaseViewModel will be added (Attached) to the 
  ''' ViewModelCollection</param>

  ''' <remarks>
  ''' PARENT Usage only - Custom Sorting and Filtering can be used with any objects (not just ChildItems)
  ''' </remarks>
  Public Sub New(ParentCollection As Diary_SelectInForceDiaryForActivityAcademicYearStartDateViewModelCollection, Attach As Boolean)
    MyBase.New()
    ' Only outside design mode does the item record its parent and attach flag, and with Attach
    ' True it adds itself to VmList. ParentCollection and the Modified propagation in every setter
    ' rely on this link.
    If Not Bootstrapper.IsDesignMode Then
      ParentListCollection = ParentCollection
      Attached = Attach
      If Attach Then
        Me.ParentCollection.VmList.Add(Me)
      End If
    End If

    'Sets the Description of the ItemViewModel
    ItemTypeDsc = "Diary_SelectInForceDiaryForActivityAcademicYearStartDates"

    ' Initialisation and the tool bar definition run in both design and runtime mode, after the
    ' parent link and ItemTypeDsc are in place.
    InitialiseViewModel()

    'Defines the MenuToolBar
    DefineMenuToolBar()
  End Sub

  ''' <summary>
  ''' Builds a sample item for designers from a fresh empty collection and an empty model. When
  ''' IsDesignMode is True the constructor skips attaching, so the returned item has no parent
  ''' collection even though Attach is passed as True.
  ''' </summary>
  Public Shared ReadOnly Property Diary_SelectInForceDiaryForActivityAcademicYearStartDateViewModel_DesignMode As Diary_SelectInForceDiaryForActivityAcademicYearStartDateViewModel
    Get
      Dim NewCollection As New Diary_SelectInForceDiaryForActivityAcademicYearStartDateViewModelCollection
      Dim R As New Diary_SelectInForceDiaryForActivityAcademicYearStartDateViewModel(NewCollection, True)
      R.ItemModelBase = New Diary_SelectInForceDiaryForActivityAcademicYearStartDateModel
      Return R
    End Get
  End Property


  ''' <summary>
  ''' Typed view of the base ParentListCollection. It is Nothing for an item built in design mode.
  ''' </summary>
  Public ReadOnly Property ParentCollection As Diary_SelectInForceDiaryForActivityAcademicYearStartDateViewModelCollection
    Get
      Return ParentListCollection
    End Get
  End Property


  ''' <summary>
  ''' Every field property reads and writes the model through this property, and every value setter
  ''' does nothing while it is Nothing.
  ''' </summary>
  Public Property ItemModel As Diary_SelectInForceDiaryForActivityAcademicYearStartDateModel
    Get
      Return ItemModelBase
    End Get
    Set(value As Diary_SelectInForceDiaryForActivityAcademicYearStartDateModel)
      ' Replacing the model raises no PropertyChanged for the field properties from this setter.
      ItemModelBase = value
    End Set
  End Property


  <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
  Public Property ActivityPlanDsc As String
    Get
      'Check for design mode, and replace with design mode data if so
      If Bootstrapper.IsDesignMode Then Return "(ActivityPlanDsc Value)"
      Return ItemModel?.ActivityPlanDsc
    End Get
    Set(value As String)
      ' A Nothing value is dropped, so binding can clear the text to an empty string but never to
      ' Nothing. With no model loaded the assignment is dropped as well.
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim Previous_Value As String = ItemModel.ActivityPlanDsc
        ' Only a True result from ChangePropertyValue raises the notification. The modified
        ' marking below runs on every accepted assignment, even one that leaves the text as it
        ' was.
        If ChangePropertyValue(Of String)(ItemModel.ActivityPlanDsc, value, "ActivityPlanDsc") Then
          RaisePropertyChanged("ActivityPlanDsc")
        End If
        ' Modification is recorded at three levels: the model, this item, and the parent
        ' collection when attached. Previous_Value was read before the write, so PropertyModified
        ' gets the old text.
        ItemModel.MarkAsModified()
        'Mark the Parent Collection as modified and refresh its tool bar
        If Me.Attached Then ParentCollection.Modified = True
        Modified = True
        MyBase.PropertyModified("ActivityPlanDsc", Previous_Value, True)
      End If
    End Set
  End Property
  Public ReadOnly Property ActivityPlanDsc_Label As String
    Get
      Dim Result_Value As String = ""
      ' When UserGetLabelDsc returns True it has filled Result_Value with a user label, which wins
      ' over the language lookup keyed by the field name.
      If UserGetLabelDsc("ActivityPlanDsc", Result_Value) Then Return Result_Value
      Return XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
    End Get
  End Property
  Public ReadOnly Property ActivityPlanDsc_Visible As Boolean
    Get
      ' Hidden and Visibile map straight to False and True. AutoHide hides the field only in
      ' BrowseView when it is blank, and any other result from UserCodeCheckVisibility falls
      ' through to False.
      Select Case UserCodeCheckVisibility("ActivityPlanDsc")
        Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visibile : Return True
        Case Is = TortenixCoreEnums.CheckVisibilityEnum.AutoHide
          If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseView Then
            ' VB string equality treats Nothing as equal to an empty string, so a missing value
            ' and "" both hide the field.
            If Me.ActivityPlanDsc = "" Then Return False Else Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property ActivityPlanDsc_ToolTip As String
    Get
      Dim Result_Value As String = UserDefinedToolTip("ActivityPlanDsc")
      ' The Nothing case also matches here under VB string comparison. For example, with no user
      ' tooltip this returns Enter ActivityPlanDsc, which uses the raw property name rather than
      ' the label.
      If Result_Value = "" Then Result_Value = "Enter ActivityPlanDsc"
      Return Result_Value
    End Get
  End Property


  <VSEditor("tblDiary", "ActivityPlanYear")>
  Public Property ActivityPlanYear As Guid?
    Get
      'Check for design mode, and replace with design mode data if so
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Returns the model value only when it has one, so a missing model and an empty model value
      ' both give Nothing.
      If ItemModel IsNot Nothing AndAlso ItemModel.ActivityPlanYear.HasValue Then Return ItemModel?.ActivityPlanYear
      Return Nothing
    End Get
    Set(value As Guid?)
      ' Unlike the string fields, a Nothing value is accepted here, which is how
      ' ActivityPlanYear_IsChecked clears the year.
      If ItemModel IsNot Nothing Then
        Dim Previous_Value As Guid? = ItemModel.ActivityPlanYear
        If ChangePropertyValue(Of Guid?)(ItemModel.ActivityPlanYear, value, "ActivityPlanYear") Then
          RaisePropertyChanged("ActivityPlanYear")
          ' The _Visible flag is refreshed too, because AutoHide in BrowseView depends on whether
          ' a value is present.
          RaisePropertyChanged("ActivityPlanYear_Visible")
        End If
        ItemModel.MarkAsModified()
        'Mark the Parent Collection as modified and refresh its tool bar
        If Me.Attached Then ParentCollection.Modified = True
        Modified = True
        MyBase.PropertyModified("ActivityPlanYear", Previous_Value, True)
      End If
    End Set
  End Property
  Public ReadOnly Property ActivityPlanYear_Label As String
    Get
      Dim Result_Value As String = ""
      If UserGetLabelDsc("ActivityPlanYear", Result_Value) Then Return Result_Value
      Return XperiosLanguage.GetLanguageString("ActivityPlanYear", "Activity Plan Year")
    End Get
  End Property
  ''' <summary>
  ''' Checkbox-style switch for the optional year: checked means a value is present. Setting True
  ''' only raises notifications, so it stays False until a year is assigned. Setting False clears
  ''' the year through its setter, which also marks the item modified.
  ''' </summary>
  Public Property ActivityPlanYear_IsChecked As Boolean
    Get
      Return ActivityPlanYear.HasValue
    End Get
    Set(value As Boolean)
      ' Read before the clear, so PropertyModified gets the earlier checked state.
      Dim Previous_Value As Boolean = ActivityPlanYear.HasValue
      If value = False Then ActivityPlanYear = Nothing
      RaisePropertyChanged("ActivityPlanYear_IsChecked")
      RaisePropertyChanged("ActivityPlanYear_Visible")
      MyBase.PropertyModified("ActivityPlanYear_IsChecked", Previous_Value, True)
    End Set
  End Property
  ''' <summary>
  ''' Refreshed by both the value setter and ActivityPlanYear_IsChecked.
  ''' </summary>
  Public ReadOnly Property ActivityPlanYear_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityPlanYear")
        Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visibile : Return True
        Case Is = TortenixCoreEnums.CheckVisibilityEnum.AutoHide
          If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseView Then
            ' A missing year hides the field in BrowseView, while any value, including the empty
            ' Guid, shows it.
            If Not Me.ActivityPlanYear.HasValue Then Return False Else Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property ActivityPlanYear_ToolTip As String
    Get
      Dim Result_Value As String = UserDefinedToolTip("ActivityPlanYear")
      If Result_Value = "" Then Result_Value = "Enter ActivityPlanYear"
      Return Result_Value
    End Get
  End Property


  ''' <summary>
  ''' Unlike most fields, whose VSEditor attribute names tblDiary, this one names tblContact.
  ''' </summary>
  <VSEditor("tblContact", "ContactName", MaxLength:=100)>
  Public Property ContactName As String
    Get
      'Check for design mode, and replace with design mode data if so
      If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
      Return ItemModel?.ContactName
    End Get
    Set(value As String)
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim Previous_Value As String = ItemModel.ContactName
        If ChangePropertyValue(Of String)(ItemModel.ContactName, value, "ContactName") Then
          RaisePropertyChanged("ContactName")
        End If
        ItemModel.MarkAsModified()
        'Mark the Parent Collection as modified and refresh its tool bar
        If Me.Attached Then ParentCollection.Modified = True
        Modified = True
        ' Every setter in this class passes the field name, the value held before the write and
        ' True to PropertyModified.
        MyBase.PropertyModified("ContactName", Previous_Value, True)
      End If
    End Set
  End Property
  Public ReadOnly Property ContactName_Label As String
    Get
      Dim Result_Value As String = ""
      If UserGetLabelDsc("ContactName", Result_Value) Then Return Result_Value
      Return XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
    End Get
  End Property
  Public ReadOnly Property ContactName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactName")
        Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visibile : Return True
        Case Is = TortenixCoreEnums.CheckVisibilityEnum.AutoHide
          If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseView Then
            If Me.ContactName = "" Then Return False Else Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property ContactName_ToolTip As String
    Get
      Dim Result_Value As String = UserDefinedToolTip("ContactName")
      If Result_Value = "" Then Result_Value = "Enter ContactName"
      Return Result_Value
    End Get
  End Property


  ''' <summary>
  ''' The VSEditor attribute gives no table name for DayNo, unlike every other field here.
  ''' </summary>
  <VSEditor("", "DayNo")>
  Public Property DayNo As Integer?
    Get
      'Check for design mode, and replace with design mode data if so
      If Bootstrapper.IsDesignMode Then Return 1
      If ItemModel IsNot Nothing AndAlso ItemModel.DayNo.HasValue Then Return ItemModel?.DayNo
      Return Nothing
    End Get
    Set(value As Integer?)
      If ItemModel IsNot Nothing Then
        Dim Previous_Value As Integer? = ItemModel.DayNo
        If ChangePropertyValue(Of Integer?)(ItemModel.DayNo, value, "DayNo") Then
          RaisePropertyChanged("DayNo")
          ' DayNo_Visible is raised because its AutoHide rule reads the value. For example,
          ' changing DayNo from 3 to Nothing hides a browse-view field that was shown.
          RaisePropertyChanged("DayNo_Visible")
        End If
        ItemModel.MarkAsModified()
        'Mark the Parent Collection as modified and refresh its tool bar
        If Me.Attached Then ParentCollection.Modified = True
        Modified = True
        MyBase.PropertyModified("DayNo", Previous_Value, True)
      End If
    End Set
  End Property
  Public ReadOnly Property DayNo_Label As String
    Get
      Dim Result_Value As String = ""
      If UserGetLabelDsc("DayNo", Result_Value) Then Return Result_Value
      Return XperiosLanguage.GetLanguageString("DayNo", "Day No")
    End Get
  End Property
  ''' <summary>
  ''' Clearing the check sets DayNo to Nothing through its setter. Checking it creates no number, so
  ''' the getter keeps returning False until a day number is entered.
  ''' </summary>
  Public Property DayNo_IsChecked As Boolean
    Get
      Return DayNo.HasValue
    End Get
    Set(value As Boolean)
      Dim Previous_Value As Boolean = DayNo.HasValue
      If value = False Then DayNo = Nothing
      RaisePropertyChanged("DayNo_IsChecked")
      RaisePropertyChanged("DayNo_Visible")
      MyBase.PropertyModified("DayNo_IsChecked", Previous_Value, True)
    End Set
  End Property
  Public ReadOnly Property DayNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DayNo")
        Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visibile : Return True
        Case Is = TortenixCoreEnums.CheckVisibilityEnum.AutoHide
          If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseView Then
            ' An empty day number or a day number of 0 hides the field in BrowseView.
            If Me.DayNo.GetValueOrDefault() = 0 Then Return False Else Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property DayNo_ToolTip As String
    Get
      Dim Result_Value As String = UserDefinedToolTip("DayNo")
      If Result_Value = "" Then Result_Value = "Enter DayNo"
      Return Result_Value
    End Get
  End Property


  <VSEditor("tblDiary", "DiaryEntryType", MaxLength:=1)>
  Public Property DiaryEntryType As String
    Get
      'Check for design mode, and replace with design mode data if so
      If Bootstrapper.IsDesignMode Then Return "(DiaryEntryType Value)"
      Return ItemModel?.DiaryEntryType
    End Get
    Set(value As String)
      ' Same Nothing rule as the other string fields: a Nothing assignment leaves the stored entry
      ' type as it was.
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim Previous_Value As String = ItemModel.DiaryEntryType
        If ChangePropertyValue(Of String)(ItemModel.DiaryEntryType, value, "DiaryEntryType") Then
          RaisePropertyChanged("DiaryEntryType")
        End If
        ItemModel.MarkAsModified()
        'Mark the Parent Collection as modified and refresh its tool bar
        If Me.Attached Then ParentCollection.Modified = True
        Modified = True
        MyBase.PropertyModified("DiaryEntryType", Previous_Value, True)
      End If
    End Set
  End Property
  Public ReadOnly Property DiaryEntryType_Label As String
    Get
      Dim Result_Value As String = ""
      If UserGetLabelDsc("DiaryEntryType", Result_Value) Then Return Result_Value
      Return XperiosLanguage.GetLanguageString("DiaryEntryType", "Diary Entry Type")
    End Get
  End Property
  Public ReadOnly Property DiaryEntryType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DiaryEntryType")
        Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visibile : Return True
        Case Is = TortenixCoreEnums.CheckVisibilityEnum.AutoHide
          If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseView Then
            If Me.DiaryEntryType = "" Then Return False Else Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property DiaryEntryType_ToolTip As String
    Get
      Dim Result_Value As String = UserDefinedToolTip("DiaryEntryType")
      If Result_Value = "" Then Result_Value = "Enter DiaryEntryType"
      Return Result_Value
    End Get
  End Property


  <VSEditor("tblDiary", "DiaryID")>
  Public Property DiaryID As Guid
    Get
      'Check for design mode, and replace with design mode data if so
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return ItemModel?.DiaryID
    End Get
    Set(value As Guid)
      ' Any Guid is accepted whenever a model is present, including Guid.Empty.
      If ItemModel IsNot Nothing Then
        Dim Previous_Value As Guid = ItemModel.DiaryID
        If ChangePropertyValue(Of Guid)(ItemModel.DiaryID, value, "DiaryID") Then
          RaisePropertyChanged("DiaryID")
        End If
        ItemModel.MarkAsModified()
        'Mark the Parent Collection as modified and refresh its tool bar
        If Me.Attached Then ParentCollection.Modified = True
        Modified = True
        MyBase.PropertyModified("DiaryID", Previous_Value, True)
      End If
    End Set
  End Property
  Public ReadOnly Property DiaryID_Label As String
    Get
      Dim Result_Value As String = ""
      If UserGetLabelDsc("DiaryID", Result_Value) Then Return Result_Value
      Return XperiosLanguage.GetLanguageString("DiaryID", "Diary ID")
    End Get
  End Property
  Public ReadOnly Property DiaryID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DiaryID")
        Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visibile : Return True
        Case Is = TortenixCoreEnums.CheckVisibilityEnum.AutoHide
          If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseView Then
            ' No AutoHide test exists for DiaryID, so AutoHide acts like Visibile in every view
            ' mode.
            Return True 'No Auto Hide Code defined, so return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property DiaryID_ToolTip As String
    Get
      Dim Result_Value As String = UserDefinedToolTip("DiaryID")
      If Result_Value = "" Then Result_Value = "Enter DiaryID"
      Return Result_Value
    End Get
  End Property


  <VSEditor("tblDiary", "Duration")>
  Public Property Duration As Integer
    Get
      'Check for design mode, and replace with design mode data if so
      If Bootstrapper.IsDesignMode Then Return 1
      Return ItemModel?.Duration
    End Get
    Set(value As Integer)
      If ItemModel IsNot Nothing Then
        Dim Previous_Value As Integer = ItemModel.Duration
        If ChangePropertyValue(Of Integer)(ItemModel.Duration, value, "Duration") Then
          RaisePropertyChanged("Duration")
        End If
        ItemModel.MarkAsModified()
        'Mark the Parent Collection as modified and refresh its tool bar
        If Me.Attached Then ParentCollection.Modified = True
        Modified = True
        MyBase.PropertyModified("Duration", Previous_Value, True)
      End If
    End Set
  End Property
  Public ReadOnly Property Duration_Label As String
    Get
      Dim Result_Value As String = ""
      If UserGetLabelDsc("Duration", Result_Value) Then Return Result_Value
      Return XperiosLanguage.GetLanguageString("Duration", "Duration")
    End Get
  End Property
  Public ReadOnly Property Duration_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Duration")
        Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visibile : Return True
        Case Is = TortenixCoreEnums.CheckVisibilityEnum.AutoHide
          If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseView Then
            ' In VB, comparing an Integer with Nothing compares it with 0, so a zero duration
            ' hides the field in BrowseView.
            If Me.Duration = Nothing Then Return False Else Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property Duration_ToolTip As String
    Get
      Dim Result_Value As String = UserDefinedToolTip("Duration")
      If Result_Value = "" Then Result_Value = "Enter Duration"
      Return Result_Value
    End Get
  End Property


  <VSEditor("tblServiceType", "ServiceTypeCategory")>
  Public Property ServiceTypeCategory As Byte
    Get
      'Check for design mode, and replace with design mode data if so
      If Bootstrapper.IsDesignMode Then Return 1
      Return ItemModel?.ServiceTypeCategory
    End Get
    Set(value As Byte)
      ' The Byte type limits the category to 0 through 255, and the setter adds no other range
      ' check.
      If ItemModel IsNot Nothing Then
        Dim Previous_Value As Byte = ItemModel.ServiceTypeCategory
        If ChangePropertyValue(Of Byte)(ItemModel.ServiceTypeCategory, value, "ServiceTypeCategory") Then
          RaisePropertyChanged("ServiceTypeCategory")
        End If
        ItemModel.MarkAsModified()
        'Mark the Parent Collection as modified and refresh its tool bar
        If Me.Attached Then ParentCollection.Modified = True
        Modified = True
        MyBase.PropertyModified("ServiceTypeCategory", Previous_Value, True)
      End If
    End Set
  End Property
  Public ReadOnly Property ServiceTypeCategory_Label As String
    Get
      Dim Result_Value As String = ""
      If UserGetLabelDsc("ServiceTypeCategory", Result_Value) Then Return Result_Value
      Return XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
    End Get
  End Property
  Public ReadOnly Property ServiceTypeCategory_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceTypeCategory")
        Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visibile : Return True
        Case Is = TortenixCoreEnums.CheckVisibilityEnum.AutoHide
          If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseView Then
            ' As with DiaryID, AutoHide never hides this field, even when the category is 0.
            Return True 'No Auto Hide Code defined, so return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property ServiceTypeCategory_ToolTip As String
    Get
      Dim Result_Value As String = UserDefinedToolTip("ServiceTypeCategory")
      If Result_Value = "" Then Result_Value = "Enter ServiceTypeCategory"
      Return Result_Value
    End Get
  End Property

  Public ReadOnly Property StartDateTime_Formatted As String
    Get
      Dim Result_Value As String = ""
      ' A user-formatted value wins. Otherwise the date is written in the current UI culture as a
      ' two-digit day, an abbreviated month name and a two-digit year, so the month text follows
      ' the UI language.
      If UserGetFormattedValue("StartDateTime", Result_Value) Then Return Result_Value
      Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDateTime)
    End Get
  End Property
  <VSEditor("tblDiary", "StartDateTime")>
  Public Property StartDateTime As Date
    Get
      'Check for design mode, and replace with design mode data if so
      If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
      Return ItemModel?.StartDateTime
    End Get
    Set(value As Date)
      If ItemModel IsNot Nothing Then
        Dim Previous_Value As Date = ItemModel.StartDateTime
        If ChangePropertyValue(Of Date?)(ItemModel.StartDateTime, value, "StartDateTime") Then
          RaisePropertyChanged("StartDateTime")
          ' StartDateTime_Formatted is derived from this value, so it is notified as well.
          RaisePropertyChanged("StartDateTime_Formatted")
        End If
        ItemModel.MarkAsModified()
        'Mark the Parent Collection as modified and refresh its tool bar
        If Me.Attached Then ParentCollection.Modified = True
        Modified = True
        MyBase.PropertyModified("StartDateTime", Previous_Value, True)
      End If
    End Set
  End Property
  Public ReadOnly Property StartDateTime_Label As String
    Get
      Dim Result_Value As String = ""
      If UserGetLabelDsc("StartDateTime", Result_Value) Then Return Result_Value
      Return XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
    End Get
  End Property
  Public ReadOnly Property StartDateTime_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("StartDateTime")
        Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visibile : Return True
        Case Is = TortenixCoreEnums.CheckVisibilityEnum.AutoHide
          If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseView Then
            ' Nothing for a Date means Date.MinValue, so only that unset default hides the field
            ' in BrowseView.
            If Me.StartDateTime = Nothing Then Return False Else Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property StartDateTime_ToolTip As String
    Get
      Dim Result_Value As String = UserDefinedToolTip("StartDateTime")
      If Result_Value = "" Then Result_Value = "Enter StartDateTime"
      Return Result_Value
    End Get
  End Property


  ''' <summary>
  ''' A Reference to the ParentObject for the Parent ModelCollection.  If this ModelCollection is an Item Collection under
  ''' a Parent Object, this property will reference the Parent Object instance 
  ''' e.g.
  ''' Order (Parent) -> OrderLineCollection - OrderLineCollection.ParentObject will reference the Order object - can be used for navigation
  ''' </summary>
  ''' <returns></returns>
  Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
    Get
      ' An item with no parent collection, such as one built in design mode, reports no parent.
      ' Otherwise the answer comes from the collection in a single step.
      If ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return ParentCollection.ParentUpdateableViewModel
      End If
    End Get
  End Property
  ''' <summary>
  ''' Returns the Parent Container ViewModel, if this object is ultimately sitting under a Container ViewModel object
  ''' </summary>
  ''' <returns></returns>
  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      ' Same delegation as ParentUpdateableViewModel: the container is found through the parent
      ' collection, so an item with no parent reports none.
      If ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return ParentCollection.ParentContainerViewModel
      End If
    End Get
  End Property

End Class
