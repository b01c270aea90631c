' Exposes one vision-assignment record to the UI as bindable properties. Each value is read from
' the typed VisionAssignmentModel stored in the base class's ItemModelBase, and falls back to
' LKVisionAssignmentViewModel when no model is set. Every column has a value property plus
' _Visible, _Label and _ToolTip companions; the nullable columns add an _IsChecked toggle, and the
' date columns add a _Formatted string. These companions ask user-code hooks first and use
' built-in defaults only when a hook gives nothing. Setters write through ChangePropertyValue into
' ItemModel, raise notifications, flag the model, this item and (when Attached) ParentCollection
' as modified, and pass the previous value to PropertyModified, so ItemModel must be assigned
' before any setter runs.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.ViewModels

Partial Public Class VisionAssignmentViewModel
  Inherits ListModifyItemBaseViewModel

#Region "Parent Collection"
  ''' <summary>
  ''' Owning collection. The ParentCollection setter keeps it in step with the base class's
  ''' ParentListCollection, and every value setter flags it as modified while this item is Attached.
  ''' </summary>
  Private m_ParentCollection As VisionAssignmentViewModelCollection
#End Region

#Region "Child Collections"
  ''' <summary>
  ''' WithEvents lets Handles clauses in this partial class receive events raised by the child item
  ''' collection.
  ''' </summary>
  Friend WithEvents VisionAssignmentItemViewModelCollection As VisionAssignmentItemViewModelCollection
#End Region

#Region "Current Selected Child Properties"
  Private m_CurrentVisionAssignmentItemViewModel As VisionAssignmentItemViewModel
#End Region

#Region "LK Items"
#Region "vmLK View Model LK Collection"
  ''' <summary>
  ''' Lookup rows as an ObservableCollection, so adding or removing entries raises CollectionChanged
  ''' for bound controls; WithEvents allows Handles clauses to subscribe to it.
  ''' </summary>
  Friend WithEvents vmLK As ObservableCollection(Of ILKVisionAssignmentViewModel)
#End Region

#Region "LK Collection LK Properties"
  'Backing Properties for lk list if PossiblevaluesLK YES 
  'LK Collection backing variable for Possiblevalues from Ensemble Data

  Private m_VisionPeriodLK As List(Of LKVisionPeriodViewModel)

  ''' <summary>
  ''' Backing list of selectable workflow lookups; the single selected entry is held separately in
  ''' m_VisionWorkflow_VisionWorkflowLK.
  ''' </summary>
  Private m_VisionWorkflowLK As List(Of LKVisionWorkflowViewModel)

  ''' <summary>
  ''' One teacher list backs three separate selection fields below (teacher, partner and moderator),
  ''' so the same LKTeacherViewModel instance can be referenced by more than one of them.
  ''' </summary>
  Private m_TeacherLK As List(Of LKTeacherViewModel)

  ''' <summary>
  ''' Backing list of workflow-item lookups, kept apart from the workflow list itself.
  ''' </summary>
  Private m_VisionWorkflowItemLK As List(Of LKVisionWorkflowItemViewModel)

#End Region

#Region "LK Properties Related to thie ViewModel"

  'arrays to hold lk's releated to the current ViewMode
  ' The currently selected possible Vision period
  Private m_VisionPeriod_VisionPeriodLK As LKVisionPeriodViewModel
  ' The currently selecetd possible workflow
  Private m_VisionWorkflow_VisionWorkflowLK As LKVisionWorkflowViewModel
  ' The currently zelected possible TeacherID (Note this is a potentially duplicated VM )
  Private m_TeacherID_TeacherLK As LKTeacherViewModel
  ' The currently selected possible Partner (Note this is a potentially duplicated VM )
  Private m_Partner_TeacherLK As LKTeacherViewModel
  ' The currently selected possible Moderator (Note this is a potentially duplicated VM )
  Private m_Moderator_TeacherLK As LKTeacherViewModel

#End Region

#End Region

#Region "Fields"
#Region "Properties"
#Region "ParentCollection"
  ''' <summary>
  ''' Typed access to the owning collection; the getter returns the field as is, and only the setter
  ''' has side effects.
  ''' </summary>
  Public Property ParentCollection() As VisionAssignmentViewModelCollection
    Get
      Return m_ParentCollection
    End Get
    Set(ByVal value As VisionAssignmentViewModelCollection)
      ' An empty property name is passed, and the notification is raised explicitly on the next
      ' line. Both that notification and the base sync happen only when ChangePropertyValue
      ' reports a change, so assigning the same collection again does nothing.
      If ChangePropertyValue(Of VisionAssignmentViewModelCollection)(m_ParentCollection, value, "") Then
        RaisePropertyChanged("ParentCollection")
        ' Mirrors the typed reference into the base class, which tracks the parent as a general
        ' list collection.
        MyBase.ParentListCollection = value
      End If
    End Set
  End Property

#End Region

#End Region
#End Region

#Region "Constructors"
#End Region

#Region "RelationManager-Related Children"
#End Region

#Region "ItemViewModel"
  ''' <summary>
  ''' Shadows hides the base member of the same name. The model is stored in the base ItemModelBase;
  ''' DirectCast returns Nothing when that is Nothing, and throws InvalidCastException if it holds
  ''' any other model type.
  ''' </summary>
  Public Shadows Property ItemModel() As VisionAssignmentModel
    Get
      Return DirectCast(MyBase.ItemModelBase, VisionAssignmentModel)
    End Get
    Set(ByVal value As VisionAssignmentModel)
      MyBase.ItemModelBase = value
    End Set
  End Property




  ' Visible Property For the ViewModes
  Public ReadOnly Property VisionAssignment_Visible() As Boolean
    Get
      ' User code decides first: Hidden and Visible are explicit, and UseParentObject or any
      ' unlisted value hides the field. Under DefaultVisibility both view-mode branches return
      ' True, so this field shows in every view mode.
      Select Case UserCodeCheckVisibility("VisionAssignment")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.AttributeView
              Return True
            Case Else
              Return True
          End Select
        Case TortenixCoreEnums.CheckVisibilityEnum.UseParentObject
          Return False
        Case Else
          Return False
      End Select
    End Get
  End Property

  '  Future Label Property For the ViewModel
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
  Public ReadOnly Property VisionAssignment_Label() As String
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
    Get
      Dim dsc As String = ""
      ' When no user label is defined, the text is looked up by key through
      ' EnsembleViewModel.GetTextString with an English default. Otherwise the description
      ' supplied by UserGetLabelDsc is returned.
      If UserGetLabelDsc("VisionAssignment", dsc) = False Then
        Return EnsembleViewModel.GetTextString("VisionAssignment", "Vision Assignment")
      End If
      Return dsc
    End Get
  End Property


  ''' <summary>
  ''' Ties the property to table tblVisionAssignment and column VisionAssignment for editors that
  ''' read VSEditor.
  ''' </summary>
  <VSEditor("tblVisionAssignment", "VisionAssignment")>
  Public Property VisionAssignment() As System.Guid
    Get
      ' In design mode a constant is returned without touching ItemModel or the lookup, so a
      ' designer can render without data.
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' Source precedence is the item model, then the lookup row, else Nothing, which for a
        ' non-nullable Guid yields the type's default value.
        If ItemModel IsNot Nothing Then
          Return ItemModel.VisionAssignment
        ElseIf LKVisionAssignmentViewModel IsNot Nothing Then
          ' The lookup row keeps this value under the column name "ID", not under the property
          ' name.
          Return LKVisionAssignmentViewModel.GetValue(Of Guid)("ID")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(ByVal value As System.Guid)

      ' The old value is captured before the write so that PropertyModified can receive what was
      ' there before.
      Dim dataItem = Me.ItemModel.VisionAssignment
      ' ChangePropertyValue receives the model's property and reports whether the value differed;
      ' ItemModel is dereferenced directly here, so it must not be Nothing.
      Dim hasChanged As Boolean = ChangePropertyValue(Of Guid)(Me.ItemModel.VisionAssignment, value, "VisionAssignment")

      If hasChanged Then
        RaisePropertyChanged("VisionAssignment")
      End If

      ' The flagging below runs whether or not hasChanged is True, so assigning an identical value
      ' still marks the model, this item and an attached parent as modified, and still calls
      ' PropertyModified.
      Me.ItemModel.MarkAsModified
      ' A detached item does not flag ParentCollection; the parent is touched only while Attached
      ' is True.
      If Me.Attached Then Me.ParentCollection.Modified = True
      Me.Modified = True
      ' Reports the column name, the pre-change value and True to the base change tracking.
      PropertyModified(Of Guid)("VisionAssignment", dataItem, True)
    End Set
  End Property

  Public ReadOnly Property VisionAssignment_ToolTip() As String
    Get
      ' A user-defined tooltip wins. VB string equality treats Nothing as equal to "", so an empty
      ' or missing tooltip both fall back to "Enter VisionAssignment".
      Dim tip As String = UserDefinedToolTip("VisionAssignment")
      If tip = "" Then tip = "Enter VisionAssignment"
      Return tip
    End Get
  End Property


  ' Visible Property For the ViewModes
  Public ReadOnly Property VisionPeriod_Visible() As Boolean
    Get
      ' Same visibility scheme keyed on "VisionPeriod": shown in every view mode under
      ' DefaultVisibility, hidden for UseParentObject and unlisted values.
      Select Case UserCodeCheckVisibility("VisionPeriod")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.AttributeView
              Return True
            Case Else
              Return True
          End Select
        Case TortenixCoreEnums.CheckVisibilityEnum.UseParentObject
          Return False
        Case Else
          Return False
      End Select
    End Get
  End Property

  '  Future Label Property For the ViewModel
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
  Public ReadOnly Property VisionPeriod_Label() As String
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
    Get
      Dim dsc As String = ""
      ' Falls back to localized text with the English default "Vision Period" when user code
      ' supplies no label.
      If UserGetLabelDsc("VisionPeriod", dsc) = False Then
        Return EnsembleViewModel.GetTextString("VisionPeriod", "Vision Period")
      End If
      Return dsc
    End Get
  End Property


  <VSEditor("tblVisionAssignment", "VisionPeriod")>
  Public Property VisionPeriod() As System.Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' Model value first; with no model, the lookup row's "VisionPeriod" column is used.
        If ItemModel IsNot Nothing Then
          Return ItemModel.VisionPeriod
        ElseIf LKVisionAssignmentViewModel IsNot Nothing Then
          Return LKVisionAssignmentViewModel.GetValue(Of Guid)("VisionPeriod")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(ByVal value As System.Guid)

      ' Previous period kept for PropertyModified before ChangePropertyValue overwrites it.
      Dim dataItem = Me.ItemModel.VisionPeriod
      Dim hasChanged As Boolean = ChangePropertyValue(Of Guid)(Me.ItemModel.VisionPeriod, value, "VisionPeriod")

      If hasChanged Then
        RaisePropertyChanged("VisionPeriod")
      End If

      ' Marked modified even when the period did not change; see the VisionAssignment setter.
      Me.ItemModel.MarkAsModified
      If Me.Attached Then Me.ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified(Of Guid)("VisionPeriod", dataItem, True)
    End Set
  End Property

  Public ReadOnly Property VisionPeriod_ToolTip() As String
    Get
      Dim tip As String = UserDefinedToolTip("VisionPeriod")
      ' Default tooltip text when user code returns an empty tooltip.
      If tip = "" Then tip = "Enter VisionPeriod"
      Return tip
    End Get
  End Property


  ' Visible Property For the ViewModes
  Public ReadOnly Property VisionWorkflow_Visible() As Boolean
    Get
      ' Visibility for the workflow column follows the same rules, with no null check because the
      ' value is a non-nullable Guid.
      Select Case UserCodeCheckVisibility("VisionWorkflow")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.AttributeView
              Return True
            Case Else
              Return True
          End Select
        Case TortenixCoreEnums.CheckVisibilityEnum.UseParentObject
          Return False
        Case Else
          Return False
      End Select
    End Get
  End Property

  '  Future Label Property For the ViewModel
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
  Public ReadOnly Property VisionWorkflow_Label() As String
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
    Get
      Dim dsc As String = ""
      If UserGetLabelDsc("VisionWorkflow", dsc) = False Then
        ' Localized label lookup with the English default "Vision Workflow".
        Return EnsembleViewModel.GetTextString("VisionWorkflow", "Vision Workflow")
      End If
      Return dsc
    End Get
  End Property


  <VSEditor("tblVisionAssignment", "VisionWorkflow")>
  Public Property VisionWorkflow() As System.Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' Reads the model first; the lookup column has the same name as the property.
        If ItemModel IsNot Nothing Then
          Return ItemModel.VisionWorkflow
        ElseIf LKVisionAssignmentViewModel IsNot Nothing Then
          Return LKVisionAssignmentViewModel.GetValue(Of Guid)("VisionWorkflow")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(ByVal value As System.Guid)

      ' Old workflow value saved before the change for PropertyModified.
      Dim dataItem = Me.ItemModel.VisionWorkflow
      Dim hasChanged As Boolean = ChangePropertyValue(Of Guid)(Me.ItemModel.VisionWorkflow, value, "VisionWorkflow")

      If hasChanged Then
        RaisePropertyChanged("VisionWorkflow")
      End If

      Me.ItemModel.MarkAsModified
      ' Parent collection flagged only while this item is attached to it.
      If Me.Attached Then Me.ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified(Of Guid)("VisionWorkflow", dataItem, True)
    End Set
  End Property

  Public ReadOnly Property VisionWorkflow_ToolTip() As String
    Get
      Dim tip As String = UserDefinedToolTip("VisionWorkflow")
      If tip = "" Then tip = "Enter VisionWorkflow"
      Return tip
    End Get
  End Property


  ' Visible Property For the ViewModes
  Public ReadOnly Property TeacherID_Visible() As Boolean
    Get
      ' Teacher visibility: the user hook first, then shown in all view modes by default.
      Select Case UserCodeCheckVisibility("TeacherID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.AttributeView
              Return True
            Case Else
              Return True
          End Select
        Case TortenixCoreEnums.CheckVisibilityEnum.UseParentObject
          Return False
        Case Else
          Return False
      End Select
    End Get
  End Property

  '  Future Label Property For the ViewModel
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
  Public ReadOnly Property TeacherID_Label() As String
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
    Get
      Dim dsc As String = ""
      ' The user label wins; otherwise localized text defaulting to "Teacher ID".
      If UserGetLabelDsc("TeacherID", dsc) = False Then
        Return EnsembleViewModel.GetTextString("TeacherID", "Teacher ID")
      End If
      Return dsc
    End Get
  End Property


  <VSEditor("tblVisionAssignment", "TeacherID")>
  Public Property TeacherID() As System.Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          ' Model first, then the lookup's "TeacherID" column, else the Guid default.
          Return ItemModel.TeacherID
        ElseIf LKVisionAssignmentViewModel IsNot Nothing Then
          Return LKVisionAssignmentViewModel.GetValue(Of Guid)("TeacherID")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(ByVal value As System.Guid)

      ' Captures the prior teacher so the change can be reported with its old value.
      Dim dataItem = Me.ItemModel.TeacherID
      Dim hasChanged As Boolean = ChangePropertyValue(Of Guid)(Me.ItemModel.TeacherID, value, "TeacherID")

      If hasChanged Then
        RaisePropertyChanged("TeacherID")
      End If

      ' Model, item and parent flags are set unconditionally after the write attempt.
      Me.ItemModel.MarkAsModified
      If Me.Attached Then Me.ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified(Of Guid)("TeacherID", dataItem, True)
    End Set
  End Property

  Public ReadOnly Property TeacherID_ToolTip() As String
    Get
      Dim tip As String = UserDefinedToolTip("TeacherID")
      If tip = "" Then tip = "Enter TeacherID"
      Return tip
    End Get
  End Property


  ' Visible Property For the ViewModes
  Public ReadOnly Property Partner_Visible() As Boolean
    Get
      ' Unlike the non-nullable columns, in AttributeView an unset Partner hides the field; other
      ' view modes still show it under default visibility.
      Select Case UserCodeCheckVisibility("Partner")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.AttributeView
              ' Reads the Partner getter, so in design mode the constant value counts as set and
              ' the field is shown.
              If Partner Is Nothing Then
                Return False
              End If
              ' If we get here the property is not nothing do default visibility
              Return True
            Case Else
              Return True
          End Select
        Case TortenixCoreEnums.CheckVisibilityEnum.UseParentObject
          Return False
        Case Else
          Return False
      End Select
    End Get
  End Property

  '  Future Label Property For the ViewModel
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
  Public ReadOnly Property Partner_Label() As String
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
    Get
      Dim dsc As String = ""
      If UserGetLabelDsc("Partner", dsc) = False Then
        ' Localized label lookup with the English default "Partner".
        Return EnsembleViewModel.GetTextString("Partner", "Partner")
      End If
      Return dsc
    End Get
  End Property

  ''' <summary>
  ''' Checkbox state derived purely from whether Partner has a value; there is no separate stored
  ''' flag.
  ''' </summary>
  Public Property Partner_IsChecked() As Boolean

    Get
      Return Not Partner Is Nothing
    End Get

    Set(ByVal value As Boolean)

      ' Previous checked state, passed to PropertyModified as the old value.
      Dim dataItem = Partner IsNot Nothing
      ' Unchecking goes through the Partner setter, so the model is cleared and flagged modified
      ' like any other edit.
      If value = False Then
        ' if your checkbox is false, set the item model to null
        Partner = Nothing
      Else
        ' Set the Item Model with a property set in the ViewModel if necessary
        ' First check to see if the Associated LK/Lookup Exists
        ' Then set the foreign key value to the first record returned

        If AvailableTeacherLK.Count = 0 Then
          ' With no teachers available only a message is shown; nothing is assigned, so Partner
          ' stays Nothing and the getter still reports unchecked after the notifications below,
          ' letting the checkbox revert.
          BaseViewModel.DisplayMessage("Select " & Partner_Label, "No 'Teachers' found. Please close this form and define at least one 'Teacher' in order to select this option")
        Else
          ' The first AvailableTeacherLK entry becomes the default partner selection; index 0 is
          ' reached only when Count is above zero.
          Partner_TeacherLK = AvailableTeacherLK(0)
          RaisePropertyChanged("Partner_TeacherLK")
        End If
      End If

      ' Both notifications are needed because Partner_Visible depends on Partner in AttributeView.
      RaisePropertyChanged("Partner_IsChecked")
      RaisePropertyChanged("Partner_Visible")
      ' Records the checkbox change with its previous boolean state.
      PropertyModified(Of Boolean)("Partner_IsChecked", dataItem, True)
    End Set
  End Property


  <VSEditor("tblVisionAssignment", "Partner")>
  Public Property Partner() As System.Nullable(Of System.Guid)
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          ' A model without a partner yields Nothing rather than a value.
          If ItemModel.Partner.HasValue Then
            Return ItemModel.Partner
          Else
            Return Nothing
          End If
        ElseIf LKVisionAssignmentViewModel IsNot Nothing Then
          ' The lookup is read as a nullable Guid so that a missing partner stays Nothing.
          Return LKVisionAssignmentViewModel.GetValue(Of Nullable(Of Guid))("Partner")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(ByVal value As System.Nullable(Of System.Guid))

      ' Prior nullable partner kept for change reporting; it may itself be Nothing.
      Dim dataItem = Me.ItemModel.Partner
      Dim hasChanged As Boolean = ChangePropertyValue(Of Nullable(Of Guid))(Me.ItemModel.Partner, value, "Partner")

      If hasChanged Then
        RaisePropertyChanged("Partner")
      End If

      Me.ItemModel.MarkAsModified
      ' An attached item propagates the modified state to its owning collection.
      If Me.Attached Then Me.ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified(Of Nullable(Of Guid))("Partner", dataItem, True)
    End Set
  End Property

  Public ReadOnly Property Partner_ToolTip() As String
    Get
      Dim tip As String = UserDefinedToolTip("Partner")
      ' Falls back to "Enter Partner" when no user tooltip is given.
      If tip = "" Then tip = "Enter Partner"
      Return tip
    End Get
  End Property

  Public ReadOnly Property PartnerRequested_Formatted() As String
    Get
      ' If the user code returns a value then return it
      Dim formatted As [String] = ""
      ' User code may supply the display string. Otherwise a set date is formatted as two-digit
      ' day, abbreviated month name and two-digit year, with the month name taken from
      ' CurrentUICulture. An unset date gives an empty string.
      If UserGetFormattedValue("PartnerRequested", formatted) Then
        Return formatted
      End If
      ' Else return the default formatted value for the datatype
      If PartnerRequested.HasValue Then
        Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PartnerRequested)
      End If
      Return formatted
    End Get
  End Property


  ' Visible Property For the ViewModes
  Public ReadOnly Property PartnerRequested_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("PartnerRequested")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.AttributeView
              ' In AttributeView an empty request date hides the field; in other view modes it
              ' stays visible.
              If PartnerRequested Is Nothing Then
                Return False
              End If
              ' If we get here the property is not nothing do default visibility
              Return True
            Case Else
              Return True
          End Select
        Case TortenixCoreEnums.CheckVisibilityEnum.UseParentObject
          Return False
        Case Else
          Return False
      End Select
    End Get
  End Property

  '  Future Label Property For the ViewModel
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
  Public ReadOnly Property PartnerRequested_Label() As String
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
    Get
      Dim dsc As String = ""
      If UserGetLabelDsc("PartnerRequested", dsc) = False Then
        ' Localized label with the English default "Partner Requested".
        Return EnsembleViewModel.GetTextString("PartnerRequested", "Partner Requested")
      End If
      Return dsc
    End Get
  End Property

  ''' <summary>
  ''' Checked exactly when a request date is present.
  ''' </summary>
  Public Property PartnerRequested_IsChecked() As Boolean

    Get
      Return Not PartnerRequested Is Nothing
    End Get

    Set(ByVal value As Boolean)

      Dim dataItem = PartnerRequested IsNot Nothing
      ' Unchecking clears the date; checking stamps today's local date with the time part removed
      ' via DateTime.Now.Date. Both paths use the PartnerRequested setter, so the model is flagged
      ' modified.
      If value = False Then
        ' if your checkbox is false, set the item model to null
        PartnerRequested = Nothing
      Else
        ' Set the Item Model with a property set in the ViewModel if necessary
        PartnerRequested = DateTime.Now.Date
      End If

      ' Visibility is re-evaluated because in AttributeView it depends on whether the date is set.
      RaisePropertyChanged("PartnerRequested_IsChecked")
      RaisePropertyChanged("PartnerRequested_Visible")
      PropertyModified(Of Boolean)("PartnerRequested_IsChecked", dataItem, True)
    End Set
  End Property


  <VSEditor("tblVisionAssignment", "PartnerRequested")>
  Public Property PartnerRequested() As System.Nullable(Of Date)
    Get
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        If ItemModel IsNot Nothing Then
          ' An empty model date is returned as Nothing.
          If ItemModel.PartnerRequested.HasValue Then
            Return ItemModel.PartnerRequested
          Else
            Return Nothing
          End If
        ElseIf LKVisionAssignmentViewModel IsNot Nothing Then
          ' Lookup fallback read as a nullable date under the same column name.
          Return LKVisionAssignmentViewModel.GetValue(Of Nullable(Of Date))("PartnerRequested")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(ByVal value As System.Nullable(Of Date))

      ' Old request date saved before the write for PropertyModified.
      Dim dataItem = Me.ItemModel.PartnerRequested
      Dim hasChanged As Boolean = ChangePropertyValue(Of Nullable(Of Date))(Me.ItemModel.PartnerRequested, value, "PartnerRequested")

      If hasChanged Then
        RaisePropertyChanged("PartnerRequested")
        ' The formatted text is derived from this value, so it is re-announced with it, but only
        ' on an actual change.
        RaisePropertyChanged("PartnerRequested_Formatted")
      End If

      Me.ItemModel.MarkAsModified
      ' Flags the parent collection only while attached.
      If Me.Attached Then Me.ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified(Of Nullable(Of Date))("PartnerRequested", dataItem, True)
    End Set
  End Property

  Public ReadOnly Property PartnerRequested_ToolTip() As String
    Get
      Dim tip As String = UserDefinedToolTip("PartnerRequested")
      ' Default tooltip when user code supplies none.
      If tip = "" Then tip = "Enter PartnerRequested"
      Return tip
    End Get
  End Property

  Public ReadOnly Property PartnerResponseDate_Formatted() As String
    Get
      ' If the user code returns a value then return it
      Dim formatted As [String] = ""
      ' The user-formatted value takes priority; otherwise the response date uses the same
      ' culture-aware pattern as PartnerRequested_Formatted, and an empty string when unset.
      If UserGetFormattedValue("PartnerResponseDate", formatted) Then
        Return formatted
      End If
      ' Else return the default formatted value for the datatype
      If PartnerResponseDate.HasValue Then
        Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PartnerResponseDate)
      End If
      Return formatted
    End Get
  End Property


  ' Visible Property For the ViewModes
  Public ReadOnly Property PartnerResponseDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("PartnerResponseDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.AttributeView
              ' A missing response date hides the field only in AttributeView.
              If PartnerResponseDate Is Nothing Then
                Return False
              End If
              ' If we get here the property is not nothing do default visibility
              Return True
            Case Else
              Return True
          End Select
        Case TortenixCoreEnums.CheckVisibilityEnum.UseParentObject
          Return False
        Case Else
          Return False
      End Select
    End Get
  End Property

  '  Future Label Property For the ViewModel
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
  Public ReadOnly Property PartnerResponseDate_Label() As String
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
    Get
      Dim dsc As String = ""
      If UserGetLabelDsc("PartnerResponseDate", dsc) = False Then
        ' Localized label defaulting to "Partner Response Date".
        Return EnsembleViewModel.GetTextString("PartnerResponseDate", "Partner Response Date")
      End If
      Return dsc
    End Get
  End Property

  Public Property PartnerResponseDate_IsChecked() As Boolean

    Get
      ' Checked state mirrors whether a response date exists.
      Return Not PartnerResponseDate Is Nothing
    End Get

    Set(ByVal value As Boolean)

      Dim dataItem = PartnerResponseDate IsNot Nothing
      ' Unchecking clears the date; checking sets today's local date at midnight, both via the
      ' property setter.
      If value = False Then
        ' if your checkbox is false, set the item model to null
        PartnerResponseDate = Nothing
      Else
        ' Set the Item Model with a property set in the ViewModel if necessary
        PartnerResponseDate = DateTime.Now.Date
      End If

      ' Visibility is refreshed because it depends on the date being present.
      RaisePropertyChanged("PartnerResponseDate_IsChecked")
      RaisePropertyChanged("PartnerResponseDate_Visible")
      PropertyModified(Of Boolean)("PartnerResponseDate_IsChecked", dataItem, True)
    End Set
  End Property


  <VSEditor("tblVisionAssignment", "PartnerResponseDate")>
  Public Property PartnerResponseDate() As System.Nullable(Of Date)
    Get
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        If ItemModel IsNot Nothing Then
          ' A model date without a value is returned as Nothing.
          If ItemModel.PartnerResponseDate.HasValue Then
            Return ItemModel.PartnerResponseDate
          Else
            Return Nothing
          End If
        ElseIf LKVisionAssignmentViewModel IsNot Nothing Then
          Return LKVisionAssignmentViewModel.GetValue(Of Nullable(Of Date))("PartnerResponseDate")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(ByVal value As System.Nullable(Of Date))

      ' Prior response date captured before ChangePropertyValue runs.
      Dim dataItem = Me.ItemModel.PartnerResponseDate
      Dim hasChanged As Boolean = ChangePropertyValue(Of Nullable(Of Date))(Me.ItemModel.PartnerResponseDate, value, "PartnerResponseDate")

      If hasChanged Then
        RaisePropertyChanged("PartnerResponseDate")
        ' The derived formatted string is refreshed together with the date.
        RaisePropertyChanged("PartnerResponseDate_Formatted")
      End If

      Me.ItemModel.MarkAsModified
      ' Item and parent flags are set regardless of whether the date changed.
      If Me.Attached Then Me.ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified(Of Nullable(Of Date))("PartnerResponseDate", dataItem, True)
    End Set
  End Property

  Public ReadOnly Property PartnerResponseDate_ToolTip() As String
    Get
      Dim tip As String = UserDefinedToolTip("PartnerResponseDate")
      If tip = "" Then tip = "Enter PartnerResponseDate"
      Return tip
    End Get
  End Property


  ' Visible Property For the ViewModes
  Public ReadOnly Property PartnerResponse_Visible() As Boolean
    Get
      ' Unlike the date columns, default visibility shows this field in AttributeView even when it
      ' has no value.
      Select Case UserCodeCheckVisibility("PartnerResponse")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.AttributeView
              Return True
            Case Else
              Return True
          End Select
        Case TortenixCoreEnums.CheckVisibilityEnum.UseParentObject
          Return False
        Case Else
          Return False
      End Select
    End Get
  End Property

  '  Future Label Property For the ViewModel
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
  Public ReadOnly Property PartnerResponse_Label() As String
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
    Get
      Dim dsc As String = ""
      If UserGetLabelDsc("PartnerResponse", dsc) = False Then
        ' Localized label with the English default "Partner Response".
        Return EnsembleViewModel.GetTextString("PartnerResponse", "Partner Response")
      End If
      Return dsc
    End Get
  End Property

  Public Property PartnerResponse_IsChecked() As Boolean

    Get
      ' Checked when a response byte is stored.
      Return Not PartnerResponse Is Nothing
    End Get

    Set(ByVal value As Boolean)

      Dim dataItem = PartnerResponse IsNot Nothing
      ' Unchecking clears the response through the PartnerResponse setter.
      If value = False Then
        ' if your checkbox is false, set the item model to null
        PartnerResponse = Nothing
      Else
      End If

      ' Notifies the checkbox and its visibility and records the previous checked state.
      RaisePropertyChanged("PartnerResponse_IsChecked")
      RaisePropertyChanged("PartnerResponse_Visible")
      PropertyModified(Of Boolean)("PartnerResponse_IsChecked", dataItem, True)
    End Set
  End Property


  ''' <summary>
  ''' The response is stored as a nullable Byte, so values range from 0 to 255 or are absent.
  ''' </summary>
  <VSEditor("tblVisionAssignment", "PartnerResponse")>
  Public Property PartnerResponse() As System.Nullable(Of Byte)
    Get
      If Bootstrapper.isDesignMode Then
        ' Design mode returns a constant byte without reading the model.
        Return CByte(1)
      Else
        If ItemModel IsNot Nothing Then
          If ItemModel.PartnerResponse.HasValue Then
            Return ItemModel.PartnerResponse
          Else
            Return Nothing
          End If
        ElseIf LKVisionAssignmentViewModel IsNot Nothing Then
          ' Lookup fallback read as a nullable Byte.
          Return LKVisionAssignmentViewModel.GetValue(Of Nullable(Of Byte))("PartnerResponse")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(ByVal value As System.Nullable(Of Byte))

      ' Previous response saved for change reporting.
      Dim dataItem = Me.ItemModel.PartnerResponse
      Dim hasChanged As Boolean = ChangePropertyValue(Of Nullable(Of Byte))(Me.ItemModel.PartnerResponse, value, "PartnerResponse")

      If hasChanged Then
        RaisePropertyChanged("PartnerResponse")
      End If

      ' Model, item and attached parent are all flagged after the write attempt.
      Me.ItemModel.MarkAsModified
      If Me.Attached Then Me.ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified(Of Nullable(Of Byte))("PartnerResponse", dataItem, True)
    End Set
  End Property

  Public ReadOnly Property PartnerResponse_ToolTip() As String
    Get
      ' A user tooltip if present, otherwise "Enter PartnerResponse".
      Dim tip As String = UserDefinedToolTip("PartnerResponse")
      If tip = "" Then tip = "Enter PartnerResponse"
      Return tip
    End Get
  End Property
#End Region

End Class
