' Wraps one Hire_SelectSchoolAssignedResourcesModel row so a bound list view can display and edit
' its fields: two nullable dates, a hire Guid and four resource text fields. The instance belongs
' to a Hire_SelectSchoolAssignedResourcesViewModelCollection, and if attached it is added to that
' collection's VmList. Each data property has a family of companion members that the view binds
' to: a value property, plus a label, tool tip and visibility flag, and for the dates a formatted
' text and a check-box flag. Each of these first asks an overridable user hook from the base class
' and falls back to built-in defaults. Every setter writes through to ItemModel, raises change
' notifications for the dependent companions, and flags the model, this item and, when attached,
' the parent collection as modified.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' List row view model; reads and writes all of its data through ItemModel, which is Nothing until
''' assigned, so every value getter and setter checks for Nothing first.
''' </summary>
Public Class Hire_SelectSchoolAssignedResourcesViewModel
Inherits ListItemBaseViewModel


#Region " Protected Module Level Variables "


#End Region


#Region " Constructor "

''' <summary>
''' Typed view of the base class's ParentListCollection, which the constructor assigns only outside
''' design mode.
''' </summary>
Public ReadOnly Property ParentCollection As Hire_SelectSchoolAssignedResourcesViewModelCollection
	Get
	Return MyBase.ParentListCollection
	End Get
End Property


''' <summary>
''' Attach controls two things: whether the item joins ParentCollection.VmList, and whether later
''' edits set ParentCollection.Modified.
''' </summary>
Public Sub New(ByVal ParentCollection As Hire_SelectSchoolAssignedResourcesViewModelCollection,
               ByVal Attach As Boolean)

  Call MyBase.New()

  ' In design mode the parent and Attached are left unset, so the row is not added to any list.
  If Not Bootstrapper.IsDesignMode Then

    MyBase.ParentListCollection = ParentCollection
    Attached = Attach

    ' A detached row is still linked to its parent collection for the ParentUpdateableViewModel
    ' and ParentContainerViewModel lookups, but it does not appear in VmList.
    If Attach = True Then
      Me.ParentCollection.VmList.Add(Me)
    End If

  End If

  Me.ItemTypeDsc = "Hire_SelectSchoolAssignedResourcess"

  ' Initialisation and toolbar setup run after ItemTypeDsc is set, and in design mode as well, so
  ' they can rely on ItemTypeDsc being present.
  Call InitialiseViewModel()

  Call DefineMenuToolBar()

End Sub


''' <summary>
''' Each read builds a new attached row with its own new collection and an empty model, for use as
''' design-time data.
''' </summary>
Public Shared ReadOnly Property Hire_SelectSchoolAssignedResourcesViewModel_DesignMode As Hire_SelectSchoolAssignedResourcesViewModel
  Get
    Dim vm As New Hire_SelectSchoolAssignedResourcesViewModel(
                                          New Hire_SelectSchoolAssignedResourcesViewModelCollection, True)
    Dim m As New Hire_SelectSchoolAssignedResourcesModel
    vm.ItemModelBase = m
    Return vm
  End Get
End Property


#End Region


#Region " Public Properties "

''' <summary>
''' Typed wrapper over ItemModelBase; the getter converts the base value implicitly, so a base model
''' of another type would fail at this point rather than when ItemModelBase is assigned.
''' </summary>
Public Property ItemModel As Hire_SelectSchoolAssignedResourcesModel
  Get
  Return MyBase.ItemModelBase
  End Get
  Set(value As Hire_SelectSchoolAssignedResourcesModel)
    MyBase.ItemModelBase = value
  End Set
End Property


#End Region


#Region " Public ViewModel Properties "

'# DATA: DateAssigned-------------------------------------------------------------------------------------

Public ReadOnly Property DateAssigned_Formatted As String
  Get
  ' The formatted text defaults to empty, so a date with no value shows as blank unless the user
  ' hook supplies a value.
  Dim FormattedValue as String = ""
  ' The user hook gets the first chance to supply the text; the built-in format is used only when
  ' the hook returns False.
  Dim Result as Boolean = UserGetFormattedValue("DateAssigned", FormattedValue)
  If Result = False Then
    If DateAssigned.HasValue Then
      ' Uses the current UI culture, so the abbreviated month name follows the user's language: a
      ' two-digit day, a short month name and a two-digit year.
      FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture,"{0:dd-MMM-yy}",DateAssigned)
    End If
  End If
  Return FormattedValue
  End Get
End Property

<VSEditor("tblHireAssignment", "DateAssigned")>
Public Property DateAssigned As Date?
  Get
    ' Design mode returns a fixed date so the designer always shows a filled and visible field.
    If Bootstrapper.IsDesignMode Then
      Return CDate("01-Jan-2000")
    ElseIf (ItemModel IsNot Nothing) Then
      If Not ItemModel.DateAssigned Is Nothing Then
        Return ItemModel.DateAssigned
      Else
        Return Nothing
      End If
    Else
      Return Nothing
    End If
  End Get
  Set(value As Date?)
    ' Writes are silently dropped while no model is attached. Unlike the text setters, Nothing is
    ' accepted here and clears the date.
    If ItemModel IsNot Nothing Then
      ' Old value is captured before the change so PropertyModified can report what it was.
      Dim CurVal As Date? = ItemModel.DateAssigned
      ' Notifications fire only when ChangePropertyValue reports a change; Formatted and Visible
      ' are raised too because both depend on this value.
      If ChangePropertyValue(Of Date?)(ItemModel.DateAssigned, value, "DateAssigned") = True Then
        RaisePropertyChanged("DateAssigned")
        RaisePropertyChanged("DateAssigned_Formatted")
        RaisePropertyChanged("DateAssigned_Visible")
      End If
      ' The modified flags below are set even when ChangePropertyValue returned False, so
      ' assigning an unchanged value still marks the row dirty.
      ItemModel.MarkAsModified()
      ' Only attached rows propagate dirtiness to the parent collection; detached rows stay
      ' invisible to the collection's Modified state.
      If Attached = True Then
        ParentCollection.Modified = True
      End If
      MyBase.Modified = True

      PropertyModified(Of Date?)("DateAssigned", CurVal, True)

    End If
  End Set
End Property

Public ReadOnly Property DateAssigned_Label As String
  Get
  Dim LabelText As String = ""
  ' The user hook may override the caption; otherwise the language lookup is called with the
  ' property name as the key and the English caption text.
  If UserGetLabelDsc("DateAssigned", LabelText) = False Then
    LabelText = XperiosLanguage.GetLanguageString("DateAssigned", "Date Assigned")
  End If
  Return LabelText
  End Get
End Property

''' <summary>
''' Check-box view of the nullable date: checked means a date is present, so the design-mode date
''' always reads as checked.
''' </summary>
Public Property DateAssigned_IsChecked As Boolean
  Get
    Return DateAssigned IsNot Nothing
  End Get
  Set(value As Boolean)
    ' Old checked state is captured before DateAssigned changes, because the setter below alters
    ' what this expression returns.
    Dim CurVal As Boolean = DateAssigned IsNot Nothing
    If value = False Then
      ' Goes through the DateAssigned setter, so the model update, its notifications and the
      ' modified flags all happen there as well as the IsChecked notifications here.
      DateAssigned = Nothing
    Else
      ' Checking stores today's date with the time removed. Checking an already-checked box
      ' therefore replaces an existing date with today.
      DateAssigned = Date.Now.Date
    End If
    RaisePropertyChanged("DateAssigned_IsChecked")
    RaisePropertyChanged("DateAssigned_Visible")

    PropertyModified(Of Boolean)("DateAssigned_IsChecked", CurVal, True)
  End Set
End Property

Public ReadOnly Property DateAssigned_Visible As Boolean
  Get
  ' The user hook decides outright with NotVisible or Visible; only UseDefault falls through to
  ' the built-in rule, and any other result hides the field.
  Select Case UserCodeCheckVisibility("DateAssigned")
    Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
      Return False
    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
      Return True
    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
      ' Default rule: in view-only mode an empty date is hidden because there is nothing to show;
      ' in every other mode the field is shown so it can be filled in.
      If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
        If DateAssigned Is Nothing Then
          Return False
        End If
        Return True
      Else
        Return True
      End If
    Case Else
      Return False
  End Select
  End Get
End Property

Public ReadOnly Property DateAssigned_ToolTip As String
  Get
  ' An empty user tool tip falls back to a fixed prompt that uses the raw property name.
  Dim T As String = UserDefinedToolTip("DateAssigned")
  If T = "" Then
      Return "Enter DateAssigned"
  End If
  Return T
  End Get
End Property

'# DATA: DateReturnDue-------------------------------------------------------------------------------------

Public ReadOnly Property DateReturnDue_Formatted As String
  Get
  Dim FormattedValue as String = ""
  ' Same pattern as DateAssigned_Formatted: the hook comes first, then the culture-aware format,
  ' and an empty result when there is no date.
  Dim Result as Boolean = UserGetFormattedValue("DateReturnDue", FormattedValue)
  If Result = False Then
    If DateReturnDue.HasValue Then
      FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture,"{0:dd-MMM-yy}",DateReturnDue)
    End If
  End If
  Return FormattedValue
  End Get
End Property

<VSEditor("tblHireAssignment", "DateReturnDue")>
Public Property DateReturnDue As Date?
  Get
    If Bootstrapper.IsDesignMode Then
      Return CDate("01-Jan-2000")
    ElseIf (ItemModel IsNot Nothing) Then
      If Not ItemModel.DateReturnDue Is Nothing Then
        Return ItemModel.DateReturnDue
      Else
        Return Nothing
      End If
    Else
      Return Nothing
    End If
  End Get
  Set(value As Date?)
    ' Mirrors the DateAssigned setter: writes are ignored without a model, Nothing clears the
    ' date, and the modified flags are set even when the value is unchanged.
    If ItemModel IsNot Nothing Then
      Dim CurVal As Date? = ItemModel.DateReturnDue
      If ChangePropertyValue(Of Date?)(ItemModel.DateReturnDue, value, "DateReturnDue") = True Then
        RaisePropertyChanged("DateReturnDue")
        RaisePropertyChanged("DateReturnDue_Formatted")
        RaisePropertyChanged("DateReturnDue_Visible")
      End If
      ItemModel.MarkAsModified()
      If Attached = True Then
        ParentCollection.Modified = True
      End If
      MyBase.Modified = True

      PropertyModified(Of Date?)("DateReturnDue", CurVal, True)

    End If
  End Set
End Property

Public ReadOnly Property DateReturnDue_Label As String
  Get
  Dim LabelText As String = ""
  If UserGetLabelDsc("DateReturnDue", LabelText) = False Then
    LabelText = XperiosLanguage.GetLanguageString("DateReturnDue", "Date Return Due")
  End If
  Return LabelText
  End Get
End Property

''' <summary>
''' Checked means a return-due date exists; unchecking clears it and checking sets today's date,
''' both through the DateReturnDue setter.
''' </summary>
Public Property DateReturnDue_IsChecked As Boolean
  Get
    Return DateReturnDue IsNot Nothing
  End Get
  Set(value As Boolean)
    Dim CurVal As Boolean = DateReturnDue IsNot Nothing
    If value = False Then
      DateReturnDue = Nothing
    Else
      ' Today's date without a time part becomes the due date, overwriting any existing value.
      DateReturnDue = Date.Now.Date
    End If
    RaisePropertyChanged("DateReturnDue_IsChecked")
    RaisePropertyChanged("DateReturnDue_Visible")

    PropertyModified(Of Boolean)("DateReturnDue_IsChecked", CurVal, True)
  End Set
End Property

Public ReadOnly Property DateReturnDue_Visible As Boolean
  Get
  Select Case UserCodeCheckVisibility("DateReturnDue")
    Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
      Return False
    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
      Return True
    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
      ' Hides an empty due date only in view-only mode; in edit modes the field stays visible.
      If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
        If DateReturnDue Is Nothing Then
          Return False
        End If
        Return True
      Else
        Return True
      End If
    Case Else
      Return False
  End Select
  End Get
End Property

Public ReadOnly Property DateReturnDue_ToolTip As String
  Get
  Dim T As String = UserDefinedToolTip("DateReturnDue")
  If T = "" Then
      Return "Enter DateReturnDue"
  End If
  Return T
  End Get
End Property

'# DATA: HireID-------------------------------------------------------------------------------------

<VSEditor("tblHire", "HireID")>
Public Property HireID As Guid
  Get
    ' Outside design mode with no model, Nothing yields the default Guid because Guid is a value
    ' type.
    If Bootstrapper.IsDesignMode Then
      Return Guid.Parse("00000000-0000-0000-0000-000000000000")
    ElseIf (ItemModel IsNot Nothing) Then
      Return ItemModel.HireID
    Else
      Return Nothing
    End If
  End Get
  Set(value As Guid)
    ' The Guid setter has no null guard because a Guid cannot be Nothing; only a missing model
    ' stops the write.
    If ItemModel IsNot Nothing Then
      Dim CurVal As Guid = ItemModel.HireID
      If ChangePropertyValue(Of Guid)(ItemModel.HireID, value, "HireID") = True Then
        RaisePropertyChanged("HireID")
      End If
      ItemModel.MarkAsModified()
      If Attached = True Then
        ParentCollection.Modified = True
      End If
      MyBase.Modified = True

      PropertyModified(Of Guid)("HireID", CurVal, True)

    End If
  End Set
End Property

Public ReadOnly Property HireID_Label As String
  Get
  Dim LabelText As String = ""
  If UserGetLabelDsc("HireID", LabelText) = False Then
    LabelText = XperiosLanguage.GetLanguageString("HireID", "Hire ID")
  End If
  Return LabelText
  End Get
End Property

Public ReadOnly Property HireID_Visible As Boolean
  Get
  Select Case UserCodeCheckVisibility("HireID")
    Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
      Return False
    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
      Return True
    ' Both branches return True, so under UseDefault the HireID is visible whether or not it has a
    ' value and in every view mode.
    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
      If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
        Return True
      Else
        Return True
      End If
    Case Else
      Return False
  End Select
  End Get
End Property

Public ReadOnly Property HireID_ToolTip As String
  Get
  Dim T As String = UserDefinedToolTip("HireID")
  If T = "" Then
      Return "Enter HireID"
  End If
  Return T
  End Get
End Property

'# DATA: LocationSection-------------------------------------------------------------------------------------

<VSEditor("tblResource", "LocationSection", MaxLength:= 30 )>
Public Property LocationSection As String
  Get
    ' The design-mode text is only shown by the designer and is never written to the model.
    If Bootstrapper.IsDesignMode Then
      Return "(LocationSection Value)"
    ElseIf (ItemModel IsNot Nothing) Then
      Return ItemModel.LocationSection
    Else
      Return Nothing
    End If
  End Get
  Set(value As String)
    ' Assigning Nothing is ignored completely, so the stored text cannot be cleared to Nothing
    ' through this property, only to an empty string.
    If value IsNot Nothing Then
      If ItemModel IsNot Nothing Then
        Dim CurVal As String = ItemModel.LocationSection
        ' Only the value property is notified here; LocationSection_Visible is not raised, so a
        ' bound visibility in view-only mode is not re-evaluated when this text changes.
        If ChangePropertyValue(Of String)(ItemModel.LocationSection, value, "LocationSection") = True Then
          RaisePropertyChanged("LocationSection")
        End If
        ItemModel.MarkAsModified()
        If Attached = True Then
          ParentCollection.Modified = True
          End If
        MyBase.Modified = True

        PropertyModified(Of String)("LocationSection", CurVal, True)

      End If
    End If
  End Set
End Property

Public ReadOnly Property LocationSection_Label As String
  Get
  Dim LabelText As String = ""
  If UserGetLabelDsc("LocationSection", LabelText) = False Then
    LabelText = XperiosLanguage.GetLanguageString("LocationSection", "Location Section")
  End If
  Return LabelText
  End Get
End Property

Public ReadOnly Property LocationSection_Visible As Boolean
  Get
  Select Case UserCodeCheckVisibility("LocationSection")
    Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
      Return False
    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
      Return True
    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
      If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
      ' In VB string comparison Nothing equals an empty string, so both a missing and an empty
      ' section hide the field in view-only mode.
      If LocationSection = "" Then
        Return False
      End If
        Return True
      Else
        Return True
      End If
    Case Else
      Return False
  End Select
  End Get
End Property

Public ReadOnly Property LocationSection_ToolTip As String
  Get
  Dim T As String = UserDefinedToolTip("LocationSection")
  If T = "" Then
      Return "Enter LocationSection"
  End If
  Return T
  End Get
End Property

'# DATA: RefID-------------------------------------------------------------------------------------

<VSEditor("tblResource", "RefID", MaxLength:= 20 )>
Public Property RefID As String
  Get
    If Bootstrapper.IsDesignMode Then
      Return "(RefID Value)"
    ElseIf (ItemModel IsNot Nothing) Then
      Return ItemModel.RefID
    Else
      Return Nothing
    End If
  End Get
  Set(value As String)
    ' Nothing is ignored, so a binding that pushes Nothing leaves the stored reference text and
    ' all modified flags unchanged.
    If value IsNot Nothing Then
      If ItemModel IsNot Nothing Then
        Dim CurVal As String = ItemModel.RefID
        If ChangePropertyValue(Of String)(ItemModel.RefID, value, "RefID") = True Then
          RaisePropertyChanged("RefID")
        End If
        ItemModel.MarkAsModified()
        If Attached = True Then
          ParentCollection.Modified = True
          End If
        MyBase.Modified = True

        PropertyModified(Of String)("RefID", CurVal, True)

      End If
    End If
  End Set
End Property

Public ReadOnly Property RefID_Label As String
  Get
  Dim LabelText As String = ""
  If UserGetLabelDsc("RefID", LabelText) = False Then
    LabelText = XperiosLanguage.GetLanguageString("RefID", "Ref ID")
  End If
  Return LabelText
  End Get
End Property

Public ReadOnly Property RefID_Visible As Boolean
  Get
  Select Case UserCodeCheckVisibility("RefID")
    Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
      Return False
    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
      Return True
    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
      If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
      ' A Nothing or empty RefID hides the field only in view-only mode; editing modes always show
      ' it.
      If RefID = "" Then
        Return False
      End If
        Return True
      Else
        Return True
      End If
    Case Else
      Return False
  End Select
  End Get
End Property

Public ReadOnly Property RefID_ToolTip As String
  Get
  Dim T As String = UserDefinedToolTip("RefID")
  If T = "" Then
      Return "Enter RefID"
  End If
  Return T
  End Get
End Property

'# DATA: ResourceDsc-------------------------------------------------------------------------------------

<VSEditor("tblResource", "ResourceDsc", MaxLength:= 100 )>
Public Property ResourceDsc As String
  Get
    If Bootstrapper.IsDesignMode Then
      Return "(ResourceDsc Value)"
    ElseIf (ItemModel IsNot Nothing) Then
      Return ItemModel.ResourceDsc
    Else
      Return Nothing
    End If
  End Get
  Set(value As String)
    ' Nothing is rejected before the model is checked; an empty string is accepted and marks the
    ' row modified.
    If value IsNot Nothing Then
      If ItemModel IsNot Nothing Then
        Dim CurVal As String = ItemModel.ResourceDsc
        If ChangePropertyValue(Of String)(ItemModel.ResourceDsc, value, "ResourceDsc") = True Then
          RaisePropertyChanged("ResourceDsc")
        End If
        ItemModel.MarkAsModified()
        If Attached = True Then
          ParentCollection.Modified = True
          End If
        MyBase.Modified = True

        PropertyModified(Of String)("ResourceDsc", CurVal, True)

      End If
    End If
  End Set
End Property

Public ReadOnly Property ResourceDsc_Label As String
  Get
  Dim LabelText As String = ""
  If UserGetLabelDsc("ResourceDsc", LabelText) = False Then
    LabelText = XperiosLanguage.GetLanguageString("ResourceDsc", "Resource")
  End If
  Return LabelText
  End Get
End Property

Public ReadOnly Property ResourceDsc_Visible As Boolean
  Get
  Select Case UserCodeCheckVisibility("ResourceDsc")
    Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
      Return False
    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
      Return True
    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
      If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
      ' An empty description is hidden in view-only mode; VB treats Nothing as equal to "" in this
      ' comparison.
      If ResourceDsc = "" Then
        Return False
      End If
        Return True
      Else
        Return True
      End If
    Case Else
      Return False
  End Select
  End Get
End Property

Public ReadOnly Property ResourceDsc_ToolTip As String
  Get
  Dim T As String = UserDefinedToolTip("ResourceDsc")
  If T = "" Then
      Return "Enter ResourceDsc"
  End If
  Return T
  End Get
End Property

'# DATA: ResourceGroupDsc-------------------------------------------------------------------------------------

<VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:= 100 )>
Public Property ResourceGroupDsc As String
  Get
    If Bootstrapper.IsDesignMode Then
      Return "(ResourceGroupDsc Value)"
    ElseIf (ItemModel IsNot Nothing) Then
      Return ItemModel.ResourceGroupDsc
    Else
      Return Nothing
    End If
  End Get
  Set(value As String)
    ' Same guard as the other text setters: Nothing is ignored and writes need a model.
    If value IsNot Nothing Then
      If ItemModel IsNot Nothing Then
        Dim CurVal As String = ItemModel.ResourceGroupDsc
        If ChangePropertyValue(Of String)(ItemModel.ResourceGroupDsc, value, "ResourceGroupDsc") = True Then
          RaisePropertyChanged("ResourceGroupDsc")
          ' Visibility is re-raised because in view-only mode it depends on whether this text is
          ' empty.
          RaisePropertyChanged("ResourceGroupDsc_Visible")
        End If
        ItemModel.MarkAsModified()
        If Attached = True Then
          ParentCollection.Modified = True
          End If
        MyBase.Modified = True

        PropertyModified(Of String)("ResourceGroupDsc", CurVal, True)

      End If
    End If
  End Set
End Property

Public ReadOnly Property ResourceGroupDsc_Label As String
  Get
  Dim LabelText As String = ""
  If UserGetLabelDsc("ResourceGroupDsc", LabelText) = False Then
    LabelText = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
  End If
  Return LabelText
  End Get
End Property

Public ReadOnly Property ResourceGroupDsc_Visible As Boolean
  Get
  Select Case UserCodeCheckVisibility("ResourceGroupDsc")
    Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
      Return False
    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
      Return True
    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
      If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
      ' View-only mode hides an empty group name; in any other mode the field is always shown.
      If ResourceGroupDsc = "" Then
        Return False
      End If
        Return True
      Else
        Return True
      End If
    Case Else
      Return False
  End Select
  End Get
End Property

Public ReadOnly Property ResourceGroupDsc_ToolTip As String
  Get
  Dim T As String = UserDefinedToolTip("ResourceGroupDsc")
  If T = "" Then
      Return "Enter ResourceGroupDsc"
  End If
  Return T
  End Get
End Property

'# DATA: ResourceTypeDsc-------------------------------------------------------------------------------------

<VSEditor("tblResourceType", "ResourceTypeDsc", MaxLength:= 100 )>
Public Property ResourceTypeDsc As String
  Get
    If Bootstrapper.IsDesignMode Then
      Return "(ResourceTypeDsc Value)"
    ElseIf (ItemModel IsNot Nothing) Then
      Return ItemModel.ResourceTypeDsc
    Else
      Return Nothing
    End If
  End Get
  Set(value As String)
    If value IsNot Nothing Then
      If ItemModel IsNot Nothing Then
        Dim CurVal As String = ItemModel.ResourceTypeDsc
        If ChangePropertyValue(Of String)(ItemModel.ResourceTypeDsc, value, "ResourceTypeDsc") = True Then
          ' Raises Visible as well as the value, so a bound view-only visibility updates when the
          ' type text changes between empty and non-empty.
          RaisePropertyChanged("ResourceTypeDsc")
          RaisePropertyChanged("ResourceTypeDsc_Visible")
        End If
        ItemModel.MarkAsModified()
        If Attached = True Then
          ParentCollection.Modified = True
          End If
        MyBase.Modified = True

        PropertyModified(Of String)("ResourceTypeDsc", CurVal, True)

      End If
    End If
  End Set
End Property

Public ReadOnly Property ResourceTypeDsc_Label As String
  Get
  Dim LabelText As String = ""
  If UserGetLabelDsc("ResourceTypeDsc", LabelText) = False Then
    LabelText = XperiosLanguage.GetLanguageString("ResourceTypeDsc", "Resource Type")
  End If
  Return LabelText
  End Get
End Property

Public ReadOnly Property ResourceTypeDsc_Visible As Boolean
  Get
  Select Case UserCodeCheckVisibility("ResourceTypeDsc")
    Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
      Return False
    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
      Return True
    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
      If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
      ' Empty or Nothing type text is hidden only when ViewMode is ViewOnly.
      If ResourceTypeDsc = "" Then
        Return False
      End If
        Return True
      Else
        Return True
      End If
    Case Else
      Return False
  End Select
  End Get
End Property

Public ReadOnly Property ResourceTypeDsc_ToolTip As String
  Get
  Dim T As String = UserDefinedToolTip("ResourceTypeDsc")
  If T = "" Then
      Return "Enter ResourceTypeDsc"
  End If
  Return T
  End Get
End Property

#End Region


#Region " Public Overrides "

''' <summary>
''' Delegates up the chain to the parent collection; a row with no parent collection reports no
''' updateable parent.
''' </summary>
Public Overrides ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
  Get
  If ParentCollection Is Nothing Then
    Return Nothing
  Else
    Return ParentCollection.ParentUpdateableViewModel
  End If
  End Get
End Property

''' <summary>
''' Resolves the container through the parent collection in the same way, and returns Nothing when
''' there is no parent collection.
''' </summary>
Public Overrides ReadOnly Property ParentContainerViewModel As IContainerViewModel
  Get
  If ParentCollection Is Nothing Then
    Return Nothing
  Else
    Return ParentCollection.ParentContainerViewModel
  End If
  End Get
End Property

#End Region


End Class
