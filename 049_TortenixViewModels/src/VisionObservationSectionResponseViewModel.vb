Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Data.SqlClient
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Zendevio.ViewModels
Imports System.Linq

Partial Public Class VisionObservationSectionResponseViewModel
  Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

#Region " List<ItemBaseViewModel> Parent Variable "
  Private m_ParentCollection As VisionObservationSectionResponseViewModelCollection

  Public Property ParentCollection() As VisionObservationSectionResponseViewModelCollection
    Get
      Return m_ParentCollection
    End Get
    Set(ByVal value As VisionObservationSectionResponseViewModelCollection)
      ' The empty property name keeps ChangePropertyValue from raising its own notice. The
      ' explicit raise and the base ParentListCollection update happen only when the reference
      ' really changes.
      If ChangePropertyValue(m_ParentCollection, value, "") Then
        RaisePropertyChanged("ParentCollection")
        Me.ParentListCollection = value
      End If
    End Set
  End Property
#End Region

#Region " Model Data Properties "

  ''' <summary>
  ''' Shadows hides the base member and exposes the same stored ItemModelBase as the typed
  ''' response model.
  ''' </summary>
  Public Shadows Property ItemModel As VisionObservationSectionResponseModel
    Get
      Return ItemModelBase
    End Get
    Set(value As VisionObservationSectionResponseModel)
      ItemModelBase = value
    End Set
  End Property

  <VSEditor("tblVisionObservationSectionResponse", "VisionObservationSectionResponse")>
  Public Property VisionObservationSectionResponse() As System.Guid
    Get
      'BeginGetter Method of Gets the currently selected item from the ComboBox.
      If isDesignMode Then
        Return New Guid("00000000-0000-0000-0000-000000000000")
      End If
      ' With no ItemModel, the value is read from the lookup view model's "ID" column instead.
      If ItemModel IsNot Nothing Then
        Return ItemModel.VisionObservationSectionResponse
      ElseIf LKVisionObservationSectionResponseViewModel IsNot Nothing Then  'Lookup List controller
        Return LKVisionObservationSectionResponseViewModel.GetValue(Of Guid)("ID")
      Else
        ' Nothing for a Guid is Guid.Empty, so an unbound record reads as the empty ID rather
        ' than failing.
        Return Nothing
      End If
      'EndGetter Method of Gets the currently selected item from the ComboBox.
    End Get
    Set(ByVal value As System.Guid)
      ' The setter reads ItemModel directly, so ItemModel must be set before this property is
      ' assigned. The lookup fallback used by the getter does not apply here.
      Dim OrigValue = ItemModel.VisionObservationSectionResponse
      'BeginSetter Method of Set the current item from the ComboBox.
      If ChangePropertyValue(ItemModel.VisionObservationSectionResponse, value, "VisionObservationSectionResponse") Then RaisePropertyChanged("VisionObservationSectionResponse")
      ' These steps run whether or not ChangePropertyValue reported a change. Assigning the same
      ' ID still marks the model and this record as modified.
      ItemModel.MarkAsModified()
      ' The parent collection is flagged only when this record is attached. A detached record
      ' tracks its own Modified flag alone.
      If Attached Then ParentCollection.Modified = True
      Modified = True
      ' The value from before the change is passed along, so the change can be recorded against
      ' its old value.
      PropertyModified("VisionObservationSectionResponse", OrigValue, True)
      'EndSetter Method of Set the current item from the ComboBox.
    End Set
  End Property
  Public ReadOnly Property VisionObservationSectionResponse_Label() As String
    Get
      'BeginLabelText Method of Gets the current label text property of the VisionObservationSectionResponse
      Dim OutLabelText As String = ""
      ' The default label is used only when user code supplies none.
      If Not UserGetLabelDsc("VisionObservationSectionResponse", OutLabelText) Then
        OutLabelText = GetTextString("VisionObservationSectionResponse", "Vision Observation Section Response")
      End If
      Return OutLabelText
      'EndLabelText Method of Gets the current label text property of the VisionObservationSectionResponse
    End Get
  End Property
  Public ReadOnly Property VisionObservationSectionResponse_Visible() As Boolean
    Get
      'BeginVisibleMethod of Gets the show control property of the VisionObservationSectionResponse
      Select Case UserCodeCheckVisibility("VisionObservationSectionResponse")
        ' A result outside the three handled cases falls through and returns False, the default
        ' for Boolean.
        Case TortenixCoreEnums.CheckVisibilityEnum.[True]
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.[False]
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UseStandardLogic
          ' Under standard logic this field is shown in every view mode.
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              Return True
            Case Else
              Return True
          End Select
      End Select
      'EndVisibleMethod of Gets the show control property of the VisionObservationSectionResponse
    End Get
  End Property
  Public ReadOnly Property VisionObservationSectionResponse_ToolTip() As String
    Get
      'BeginTooltipMethod of Gets the ToolTip string for the VisionObservationSectionResponse
      Dim OutToolTipStr = UserDefinedToolTip("VisionObservationSectionResponse")
      ' In Visual Basic, Nothing compares equal to an empty string, so a missing user tooltip
      ' also gets the default text.
      If OutToolTipStr = "" Then OutToolTipStr = "Enter VisionObservationSectionResponse"
      Return OutToolTipStr
      'EndTooltipMethod of Gets the ToolTip string for the VisionObservationSectionResponse
    End Get
  End Property
  <VSEditor("tblVisionObservationSectionResponse", "VisionAssignmentItem")>
  Public Property VisionAssignmentItem() As System.Guid
    Get
      'BeginGetter Method of Gets the currently selected item from the ComboBox.
      If isDesignMode Then
        Return New Guid("00000000-0000-0000-0000-000000000000")
      End If
      If ItemModel IsNot Nothing Then
        Return ItemModel.VisionAssignmentItem
      ElseIf LKVisionObservationSectionResponseViewModel IsNot Nothing Then  'Lookup List controller
        Return LKVisionObservationSectionResponseViewModel.GetValue(Of Guid)("VisionAssignmentItem")
      Else
        Return Nothing
      End If
      'EndGetter Method of Gets the currently selected item from the ComboBox.
    End Get
    Set(ByVal value As System.Guid)
      ' ItemModel must be set before this property is assigned. Every assignment marks the
      ' record modified, even when the value is unchanged.
      Dim OrigValue = ItemModel.VisionAssignmentItem
      'BeginSetter Method of Set the current item from the ComboBox.
      If ChangePropertyValue(ItemModel.VisionAssignmentItem, value, "VisionAssignmentItem") Then RaisePropertyChanged("VisionAssignmentItem")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("VisionAssignmentItem", OrigValue, True)
      'EndSetter Method of Set the current item from the ComboBox.
    End Set
  End Property
  Public ReadOnly Property VisionAssignmentItem_Label() As String
    Get
      'BeginLabelText Method of Gets the current label text property of the VisionAssignmentItem
      Dim OutLabelText As String = ""
      If Not UserGetLabelDsc("VisionAssignmentItem", OutLabelText) Then
        OutLabelText = GetTextString("VisionAssignmentItem", "Vision Assignment Item")
      End If
      Return OutLabelText
      'EndLabelText Method of Gets the current label text property of the VisionAssignmentItem
    End Get
  End Property
  Public ReadOnly Property VisionAssignmentItem_Visible() As Boolean
    Get
      'BeginVisibleMethod of Gets the show control property of the VisionAssignmentItem
      Select Case UserCodeCheckVisibility("VisionAssignmentItem")
        Case TortenixCoreEnums.CheckVisibilityEnum.[True]
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.[False]
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UseStandardLogic
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              Return True
            Case Else
              Return True
          End Select
      End Select
      'EndVisibleMethod of Gets the show control property of the VisionAssignmentItem
    End Get
  End Property
  Public ReadOnly Property VisionAssignmentItem_ToolTip() As String
    Get
      'BeginTooltipMethod of Gets the ToolTip string for the VisionAssignmentItem
      Dim OutToolTipStr = UserDefinedToolTip("VisionAssignmentItem")
      If OutToolTipStr = "" Then OutToolTipStr = "Enter VisionAssignmentItem"
      Return OutToolTipStr
      'EndTooltipMethod of Gets the ToolTip string for the VisionAssignmentItem
    End Get
  End Property
  <VSEditor("tblVisionObservationSectionResponse", "VisionObservationSection")>
  Public Property VisionObservationSection() As System.Guid
    Get
      'BeginGetter Method of Gets the currently selected item from the ComboBox.
      If isDesignMode Then
        Return New Guid("00000000-0000-0000-0000-000000000000")
      End If
      If ItemModel IsNot Nothing Then
        Return ItemModel.VisionObservationSection
      ElseIf LKVisionObservationSectionResponseViewModel IsNot Nothing Then  'Lookup List controller
        Return LKVisionObservationSectionResponseViewModel.GetValue(Of Guid)("VisionObservationSection")
      Else
        Return Nothing
      End If
      'EndGetter Method of Gets the currently selected item from the ComboBox.
    End Get
    Set(ByVal value As System.Guid)
      ' ItemModel must be set before this property is assigned. Every assignment marks the
      ' record modified, even when the value is unchanged.
      Dim OrigValue = ItemModel.VisionObservationSection
      'BeginSetter Method of Set the current item from the ComboBox.
      If ChangePropertyValue(ItemModel.VisionObservationSection, value, "VisionObservationSection") Then RaisePropertyChanged("VisionObservationSection")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("VisionObservationSection", OrigValue, True)
      'EndSetter Method of Set the current item from the ComboBox.
    End Set
  End Property
  Public ReadOnly Property VisionObservationSection_Label() As String
    Get
      'BeginLabelText Method of Gets the current label text property of the VisionObservationSection
      Dim OutLabelText As String = ""
      If Not UserGetLabelDsc("VisionObservationSection", OutLabelText) Then
        OutLabelText = GetTextString("VisionObservationSection", "Vision Observation Section")
      End If
      Return OutLabelText
      'EndLabelText Method of Gets the current label text property of the VisionObservationSection
    End Get
  End Property
  Public ReadOnly Property VisionObservationSection_Visible() As Boolean
    Get
      'BeginVisibleMethod of Gets the show control property of the VisionObservationSection
      Select Case UserCodeCheckVisibility("VisionObservationSection")
        Case TortenixCoreEnums.CheckVisibilityEnum.[True]
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.[False]
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UseStandardLogic
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              Return True
            Case Else
              Return True
          End Select
      End Select
      'EndVisibleMethod of Gets the show control property of the VisionObservationSection
    End Get
  End Property
  Public ReadOnly Property VisionObservationSection_ToolTip() As String
    Get
      'BeginTooltipMethod of Gets the ToolTip string for the VisionObservationSection
      Dim OutToolTipStr = UserDefinedToolTip("VisionObservationSection")
      If OutToolTipStr = "" Then OutToolTipStr = "Enter VisionObservationSection"
      Return OutToolTipStr
      'EndTooltipMethod of Gets the ToolTip string for the VisionObservationSection
    End Get
  End Property
  <VSEditor("tblVisionObservationSectionResponse", "Target", MaxLength:=4000)>
  Public Property Target() As String
    Get
      'BeginGetter Method of Gets the currently selected item from the ComboBox.
      If isDesignMode Then
        Return "(Target Value)"
      End If
      If ItemModel IsNot Nothing Then
        Return ItemModel.Target
      ElseIf LKVisionObservationSectionResponseViewModel IsNot Nothing Then  'Lookup List controller
        Return LKVisionObservationSectionResponseViewModel.GetValue(Of String)("Target")
      Else
        Return Nothing
      End If
      'EndGetter Method of Gets the currently selected item from the ComboBox.
    End Get
    Set(ByVal value As String)
      ' Nothing is ignored, so this setter cannot clear Target to Nothing; assigning an empty
      ' string does clear it. MaxLength in the attribute is not enforced here.
      If value IsNot Nothing Then
        Dim OrigValue = ItemModel.Target
        'BeginSetter Method of Set the current item from the ComboBox.
        If ChangePropertyValue(ItemModel.Target, value, "Target") Then RaisePropertyChanged("Target")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("Target", OrigValue, True)
        'EndSetter Method of Set the current item from the ComboBox.
      End If
    End Set
  End Property
  Public ReadOnly Property Target_Label() As String
    Get
      'BeginLabelText Method of Gets the current label text property of the Target
      Dim OutLabelText As String = ""
      If Not UserGetLabelDsc("Target", OutLabelText) Then
        OutLabelText = GetTextString("Target", "Target")
      End If
      Return OutLabelText
      'EndLabelText Method of Gets the current label text property of the Target
    End Get
  End Property
  Public ReadOnly Property Target_Visible() As Boolean
    Get
      'BeginVisibleMethod of Gets the show control property of the Target
      Select Case UserCodeCheckVisibility("Target")
        Case TortenixCoreEnums.CheckVisibilityEnum.[True]
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.[False]
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UseStandardLogic
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              ' In Visual Basic, Nothing compares equal to an empty string. A read-only Target
              ' that is either Nothing or empty is therefore hidden.
              If Target = "" Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
      End Select
      'EndVisibleMethod of Gets the show control property of the Target
    End Get
  End Property
  Public ReadOnly Property Target_ToolTip() As String
    Get
      'BeginTooltipMethod of Gets the ToolTip string for the Target
      Dim OutToolTipStr = UserDefinedToolTip("Target")
      If OutToolTipStr = "" Then OutToolTipStr = "Enter Target"
      Return OutToolTipStr
      'EndTooltipMethod of Gets the ToolTip string for the Target
    End Get
  End Property
  <VSEditor("tblVisionObservationSectionResponse", "CPD", MaxLength:=4000)>
  Public Property CPD() As String
    Get
      'BeginGetter Method of Gets the currently selected item from the ComboBox.
      If isDesignMode Then
        Return "(CPD Value)"
      End If
      If ItemModel IsNot Nothing Then
        Return ItemModel.CPD
      ElseIf LKVisionObservationSectionResponseViewModel IsNot Nothing Then  'Lookup List controller
        Return LKVisionObservationSectionResponseViewModel.GetValue(Of String)("CPD")
      Else
        Return Nothing
      End If
      'EndGetter Method of Gets the currently selected item from the ComboBox.
    End Get
    Set(ByVal value As String)
      ' Nothing is ignored, so this setter cannot clear CPD to Nothing; assigning an empty
      ' string does clear it. MaxLength in the attribute is not enforced here.
      If value IsNot Nothing Then
        Dim OrigValue = ItemModel.CPD
        'BeginSetter Method of Set the current item from the ComboBox.
        If ChangePropertyValue(ItemModel.CPD, value, "CPD") Then RaisePropertyChanged("CPD")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("CPD", OrigValue, True)
        'EndSetter Method of Set the current item from the ComboBox.
      End If
    End Set
  End Property
  Public ReadOnly Property CPD_Label() As String
    Get
      'BeginLabelText Method of Gets the current label text property of the CPD
      Dim OutLabelText As String = ""
      If Not UserGetLabelDsc("CPD", OutLabelText) Then
        OutLabelText = GetTextString("CPD", "CPD")
      End If
      Return OutLabelText
      'EndLabelText Method of Gets the current label text property of the CPD
    End Get
  End Property
  Public ReadOnly Property CPD_Visible() As Boolean
    Get
      'BeginVisibleMethod of Gets the show control property of the CPD
      Select Case UserCodeCheckVisibility("CPD")
        Case TortenixCoreEnums.CheckVisibilityEnum.[True]
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.[False]
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UseStandardLogic
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              ' In Visual Basic, Nothing compares equal to an empty string. A read-only CPD that
              ' is either Nothing or empty is therefore hidden.
              If CPD = "" Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
      End Select
      'EndVisibleMethod of Gets the show control property of the CPD
    End Get
  End Property
  Public ReadOnly Property CPD_ToolTip() As String
    Get
      'BeginTooltipMethod of Gets the ToolTip string for the CPD
      Dim OutToolTipStr = UserDefinedToolTip("CPD")
      If OutToolTipStr = "" Then OutToolTipStr = "Enter CPD"
      Return OutToolTipStr
      'EndTooltipMethod of Gets the ToolTip string for the CPD
    End Get
  End Property
#End Region

#Region "Form Definitions"
  Public ReadOnly Property FormWidth() As Integer
    Get
      ' A width of zero or less from user code falls back to 800.
      If UserGetFormWidth() > 0 Then
        Return UserGetFormWidth()
      Else
        Return 800
      End If
    End Get
  End Property
  Public ReadOnly Property FormHeight() As Integer
    Get
      ' A height of zero or less from user code falls back to 350.
      If UserGetFormHeight() > 0 Then
        Return UserGetFormHeight()
      Else
        Return 350
      End If
    End Get
  End Property
#End Region

#Region " View Model Data Definitions "

  Private Property vmLK As ObservableCollection(Of ILKVisionObservationSectionResponseViewModel)

  Public ReadOnly Property LKVisionObservationSectionResponseViewModel() As LKVisionObservationSectionResponseViewModel
    Get
      ' CType of Nothing gives Nothing. A lookup view model of any other type throws an
      ' InvalidCastException.
      Return CType(LKViewModel, LKVisionObservationSectionResponseViewModel)
    End Get
  End Property
  Public ReadOnly Property ParentRecordCardViewModel() As Tortenix.Core.ViewModels.IRecordCardBaseViewModel
    Get
      ' A detached record with no collection has no parent card, so Nothing is returned rather
      ' than failing.
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentRecordCardViewModel
    End Get
  End Property
  Public ReadOnly Property ParentContainerViewModel() As Tortenix.Core.ViewModels.IContainerViewModel
    Get
      ' A detached record with no collection has no parent container, so Nothing is returned
      ' rather than failing.
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentContainerViewModel
    End Get
  End Property
#End Region


#Region " Initialisation Methods "
  Sub New(ByVal ParentCollection As VisionObservationSectionResponseViewModelCollection, ByVal Attach As Boolean)
    MyBase.New()
    ' ParentCollection is set first because the Attach branch adds this record to its vmList.
    ' With Attach True, a collection of Nothing fails here.
    Me.ParentCollection = ParentCollection
    Me.Attached = Attach
    If Attach Then
      Me.ParentCollection.vmList.Add(Me)
    End If
    ' Initialisation runs after the parent link and attach state are in place.
    ViewModelInitialisation()
  End Sub

  Private Sub ViewModelInitialisation()
    SelectedTabIndex = 0
    ItemTypeDsc = "VisionObservationSectionResponses"
    ' The menu toolbar is built only at run time, so design-time instances stay free of
    ' commands.
    If Not isDesignMode Then
      DefineMenuToolBar()
    End If
  End Sub

  ''' <summary>
  ''' This response has no linked child tables. GetItem still calls this hook after a record
  ''' loads.
  ''' </summary>
  Protected Overrides Sub LoadLinkedTables()
  End Sub

  ''' <summary>
  ''' Each call replaces LKViewModel with a new lookup view model holding an empty lookup model.
  ''' </summary>
  Protected Overrides Sub InitLookupViewModel()
    'This is the Module Name of the LookupViewModel that will be used a funnell through which all the records in the target Lookup table are passed
    '  down to this item record.
    'The Lookup ViewModel is never a member of the UnitofWorkViewModel as it is a temporary ViewModel only.
    Dim LookupViewModel As New LKVisionObservationSectionResponseViewModel
    LookupViewModel.LKVisionObservationSectionResponseModel = New LKVisionObservationSectionResponseModel
    LKViewModel = LookupViewModel
  End Sub

#End Region

#Region "List LookupViewModels and Methods"
#Region " Visionassignmentitem Lookup Data "
  Public Property VisionAssignmentItemLK As List(Of LKVisionAssignmentItemViewModel)
    Get
      ' Inside a collection, the getter returns the collection's list. A value assigned through
      ' this property is read back only when ParentCollection is Nothing.
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.VisionAssignmentItemLK
      End If
      Return m_VisionAssignmentItemLK
    End Get
    Set(ByVal value As List(Of LKVisionAssignmentItemViewModel))
      ' The change notice is raised for VisionAssignmentItem rather than for this list, so
      ' controls bound to the selected item refresh.
      If ChangePropertyValue(m_VisionAssignmentItemLK, value, "") Then
        RaisePropertyChanged("VisionAssignmentItem")
      End If
    End Set
  End Property
  Public ReadOnly Property AvailableVisionAssignmentItemLK As List(Of LKVisionAssignmentItemViewModel)
    Get
      ' A list supplied by the base class takes precedence and is returned unfiltered. Only the
      ' fallback list has archived entries removed.
      Dim AvailLookupList As IEnumerable(Of LKVisionAssignmentItemViewModel) = GetAvailableLK(Of LKVisionAssignmentItemViewModel)()
      If AvailLookupList IsNot Nothing Then
        Return AvailLookupList.ToList
      End If
      If VisionAssignmentItemLK IsNot Nothing Then
        ' Each call builds a new list, and Nothing is returned only when no lookup list exists
        ' at all.
        Return VisionAssignmentItemLK.Where(Function(x As LKVisionAssignmentItemViewModel) x.Archive = False).ToList
      Else
        Return Nothing
      End If
    End Get
  End Property
#End Region

#Region " Visionobservationsection Lookup Data "
  Public Property VisionObservationSectionLK As List(Of LKVisionObservationSectionViewModel)
    Get
      ' Inside a collection, the getter returns the collection's list. A value assigned through
      ' this property is read back only when ParentCollection is Nothing.
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.VisionObservationSectionLK
      End If
      Return m_VisionObservationSectionLK
    End Get
    Set(ByVal value As List(Of LKVisionObservationSectionViewModel))
      ' The change notice is raised for VisionObservationSection rather than for this list, so
      ' controls bound to the selected item refresh.
      If ChangePropertyValue(m_VisionObservationSectionLK, value, "") Then
        RaisePropertyChanged("VisionObservationSection")
      End If
    End Set
  End Property
  Public ReadOnly Property AvailableVisionObservationSectionLK As List(Of LKVisionObservationSectionViewModel)
    Get
      ' A list supplied by the base class takes precedence and is returned unfiltered. Only the
      ' fallback list has archived entries removed.
      Dim AvailLookupList As IEnumerable(Of LKVisionObservationSectionViewModel) = GetAvailableLK(Of LKVisionObservationSectionViewModel)()
      If AvailLookupList IsNot Nothing Then
        Return AvailLookupList.ToList
      End If
      If VisionObservationSectionLK IsNot Nothing Then
        ' Each call builds a new list, and Nothing is returned only when no lookup list exists
        ' at all.
        Return VisionObservationSectionLK.Where(Function(x As LKVisionObservationSectionViewModel) x.Archive = False).ToList
      Else
        Return Nothing
      End If
    End Get
  End Property
#End Region

#End Region

#Region " Linked Data Table VieweModels "
#Region " Visionassignmentitem Linked DataRow "

#Region " Define Lookup List Private Members "


  Private m_VisionAssignmentItemLK As List(Of LKVisionAssignmentItemViewModel)
  Private m_VisionObservationSectionLK As List(Of LKVisionObservationSectionViewModel)
  Private m_VisionAssignmentItem_VisionAssignmentItemLK As LKVisionAssignmentItemViewModel
  Private m_VisionObservationSection_VisionObservationSectionLK As LKVisionObservationSectionViewModel

#End Region

#Region "VisionAssignmentItemModel Routines"
  Public Property VisionAssignmentItem_VisionAssignmentItemLK As LKVisionAssignmentItemViewModel
    Get
      ' The type check is exact, so a subclass of VisionAssignmentItemViewModel does not match.
      ' When the parent card is that type, its own lookup is returned whatever ID this record
      ' holds.
      If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(VisionAssignmentItemViewModel) Then
        Return CType(ParentCollection.ParentRecordCardViewModel, VisionAssignmentItemViewModel).LKVisionAssignmentItemViewModel
      ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.VisionAssignmentItemLK Is Nothing Then
        Return Nothing
      ElseIf ParentCollection Is Nothing AndAlso VisionAssignmentItemLK Is Nothing Then
        Return Nothing
      Else
        ' The cached lookup is searched again only when it is empty or its ID no longer equals
        ' VisionAssignmentItem. The search is linear, and the first entry with a matching ID
        ' wins.
        If m_VisionAssignmentItem_VisionAssignmentItemLK Is Nothing OrElse m_VisionAssignmentItem_VisionAssignmentItemLK.ID <> VisionAssignmentItem Then
          If ParentCollection IsNot Nothing Then
            For Each itm As LKVisionAssignmentItemViewModel In ParentCollection.VisionAssignmentItemLK
              If itm.ID = VisionAssignmentItem Then
                m_VisionAssignmentItem_VisionAssignmentItemLK = itm
                Exit For
              End If
            Next
          Else 'Passes VisionAssignmentItem Lookup Class reference to view VisionAssignmentItem for Master Ensembles only. 
            For Each itm As LKVisionAssignmentItemViewModel In VisionAssignmentItemLK
              If itm.ID = VisionAssignmentItem Then
                m_VisionAssignmentItem_VisionAssignmentItemLK = itm
                Exit For
              End If
            Next
          End If
        End If
        Return m_VisionAssignmentItem_VisionAssignmentItemLK
      End If
    End Get
    Set(value As LKVisionAssignmentItemViewModel)
      ' Assigning Nothing clears only the cached lookup. VisionAssignmentItem keeps its current
      ' ID.
      m_VisionAssignmentItem_VisionAssignmentItemLK = value
      If m_VisionAssignmentItem_VisionAssignmentItemLK IsNot Nothing Then
        ' The ID goes through the VisionAssignmentItem setter, which itself marks the model,
        ' this record and an attached parent collection as modified.
        If VisionAssignmentItem <> m_VisionAssignmentItem_VisionAssignmentItemLK.ID Then
          VisionAssignmentItem = m_VisionAssignmentItem_VisionAssignmentItemLK.ID
          If Attached Then
            ParentCollection.Modified = True
          Else
            Modified = True
          End If
        End If
      End If
    End Set
  End Property

  Public ReadOnly Property VisionAssignmentItem_DisplayName() As String
    Get
      If isDesignMode Then
        Return "(DisplayName)"
      End If
      ' DisplayName is Nothing whenever the assignment item does not resolve to a lookup entry.
      Dim VM = VisionAssignmentItem_VisionAssignmentItemLK
      If VM Is Nothing Then
        Return Nothing
      End If
      Return VM.DisplayName
    End Get
  End Property
#End Region


#Region " Visionassignmentitem.Visionassignment  Property Definitions "
  <VSEditor("tblVisionAssignmentItem", "VisionAssignment")>
  Public ReadOnly Property VisionAssignmentItem_VisionAssignment() As System.Guid
    Get
      'Cascading Lookups allow the user to be guided through the choices to select a required Options by filtering the subsequent Options based on the parent values selected.
      If isDesignMode Then
        Return New Guid("00000000-0000-0000-0000-000000000000")
      End If
      Dim VM = VisionAssignmentItem_VisionAssignmentItemLK
      If VM Is Nothing Then
        ' An unresolved assignment item yields Guid.Empty, because Nothing for a Guid is its
        ' default value.
        Return Nothing
      Else
        Return VM.VisionAssignment
      End If
    End Get
  End Property
  Public ReadOnly Property VisionAssignmentItem_VisionAssignment_Label() As String
    Get
      'BeginLabelText Method of Gets the current label text property of the VisionAssignment
      Dim OutLabelText As String = ""
      If Not UserGetLabelDsc("VisionAssignmentItem_VisionAssignment", OutLabelText) Then
        OutLabelText = GetTextString("VisionAssignment", "Vision Assignment")
      End If
      Return OutLabelText
      'EndLabelText Method of Gets the current label text property of the VisionAssignment
    End Get
  End Property
  Public ReadOnly Property VisionAssignmentItem_VisionAssignment_Visible() As Boolean
    Get
      'BeginVisibleMethod of Gets the show control property of the VisionAssignment
      Select Case UserCodeCheckVisibility("VisionAssignmentItem_VisionAssignment")
        Case TortenixCoreEnums.CheckVisibilityEnum.[True]
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.[False]
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UseStandardLogic
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              Return True
            Case Else
              Return True
          End Select
      End Select
      'EndVisibleMethod of Gets the show control property of the VisionAssignment
    End Get
  End Property
#End Region

#Region " Visionassignmentitem.Visionworkflowitem  Property Definitions "
  <VSEditor("tblVisionAssignmentItem", "VisionWorkflowItem")>
  Public ReadOnly Property VisionAssignmentItem_VisionWorkflowItem() As System.Guid
    Get
      'Cascading Lookups allow the user to be guided through the choices to select a required Options by filtering the subsequent Options based on the parent values selected.
      If isDesignMode Then
        Return New Guid("00000000-0000-0000-0000-000000000000")
      End If
      Dim VM = VisionAssignmentItem_VisionAssignmentItemLK
      If VM Is Nothing Then
        Return Nothing
      Else
        Return VM.VisionWorkflowItem
      End If
    End Get
  End Property
  Public ReadOnly Property VisionAssignmentItem_VisionWorkflowItem_Label() As String
    Get
      'BeginLabelText Method of Gets the current label text property of the VisionWorkflowItem
      Dim OutLabelText As String = ""
      If Not UserGetLabelDsc("VisionAssignmentItem_VisionWorkflowItem", OutLabelText) Then
        OutLabelText = GetTextString("VisionWorkflowItem", "Vision Workflow Item")
      End If
      Return OutLabelText
      'EndLabelText Method of Gets the current label text property of the VisionWorkflowItem
    End Get
  End Property
  Public ReadOnly Property VisionAssignmentItem_VisionWorkflowItem_Visible() As Boolean
    Get
      'BeginVisibleMethod of Gets the show control property of the VisionWorkflowItem
      Select Case UserCodeCheckVisibility("VisionAssignmentItem_VisionWorkflowItem")
        Case TortenixCoreEnums.CheckVisibilityEnum.[True]
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.[False]
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UseStandardLogic
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              Return True
            Case Else
              Return True
          End Select
      End Select
      'EndVisibleMethod of Gets the show control property of the VisionWorkflowItem
    End Get
  End Property
#End Region

#Region " Visionassignmentitem.Tortenixformxml  Property Definitions "
  <VSEditor("tblVisionAssignmentItem", "TortenixFormXML", MaxLength:=10000)>
  Public ReadOnly Property VisionAssignmentItem_TortenixFormXML() As String
    Get
      If isDesignMode Then
        Return "(TortenixFormXML Value)"
      End If
      Dim VM = VisionAssignmentItem_VisionAssignmentItemLK
      If VM Is Nothing Then
        Return Nothing
      Else
        Return VM.TortenixFormXML
      End If
    End Get
  End Property
  Public ReadOnly Property VisionAssignmentItem_TortenixFormXML_Formatted() As String
    Get
      Dim OutStr As String = ""
      If Not UserGetFormattedValue("VisionAssignmentItem_TortenixFormXML", OutStr) Then
        ' FormatXMLContent is used only when user code supplies no formatted value. It may
        ' receive Nothing when no assignment item resolves.
        OutStr = CoreFunctions.FormatXMLContent(VisionAssignmentItem_TortenixFormXML)
      End If
      Return OutStr
    End Get
  End Property
  Public ReadOnly Property VisionAssignmentItem_TortenixFormXML_Label() As String
    Get
      'BeginLabelText Method of Gets the current label text property of the TortenixFormXML
      Dim OutLabelText As String = ""
      If Not UserGetLabelDsc("VisionAssignmentItem_TortenixFormXML", OutLabelText) Then
        OutLabelText = GetTextString("TortenixFormXML", "Tortenix Form XML")
      End If
      Return OutLabelText
      'EndLabelText Method of Gets the current label text property of the TortenixFormXML
    End Get
  End Property
  Public ReadOnly Property VisionAssignmentItem_TortenixFormXML_Visible() As Boolean
    Get
      'BeginVisibleMethod of Gets the show control property of the TortenixFormXML
      Select Case UserCodeCheckVisibility("VisionAssignmentItem_TortenixFormXML")
        Case TortenixCoreEnums.CheckVisibilityEnum.[True]
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.[False]
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UseStandardLogic
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              ' In Visual Basic, Nothing compares equal to an empty string, so read-only mode
              ' hides the field when the XML is empty or when no assignment item resolves.
              If VisionAssignmentItem_TortenixFormXML = "" Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
      End Select
      'EndVisibleMethod of Gets the show control property of the TortenixFormXML
    End Get
  End Property
#End Region

#Region " Visionassignmentitem.Venue  Property Definitions "
  <VSEditor("tblVisionAssignmentItem", "Venue", MaxLength:=100)>
  Public ReadOnly Property VisionAssignmentItem_Venue() As String
    Get
      If isDesignMode Then
        Return "(Venue Value)"
      End If
      Dim VM = VisionAssignmentItem_VisionAssignmentItemLK
      If VM Is Nothing Then
        Return Nothing
      Else
        Return VM.Venue
      End If
    End Get
  End Property
  Public ReadOnly Property VisionAssignmentItem_Venue_Label() As String
    Get
      'BeginLabelText Method of Gets the current label text property of the Venue
      Dim OutLabelText As String = ""
      If Not UserGetLabelDsc("VisionAssignmentItem_Venue", OutLabelText) Then
        OutLabelText = GetTextString("Venue", "Venue")
      End If
      Return OutLabelText
      'EndLabelText Method of Gets the current label text property of the Venue
    End Get
  End Property
  Public ReadOnly Property VisionAssignmentItem_Venue_Visible() As Boolean
    Get
      'BeginVisibleMethod of Gets the show control property of the Venue
      Select Case UserCodeCheckVisibility("VisionAssignmentItem_Venue")
        Case TortenixCoreEnums.CheckVisibilityEnum.[True]
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.[False]
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UseStandardLogic
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              If VisionAssignmentItem_Venue = "" Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
      End Select
      'EndVisibleMethod of Gets the show control property of the Venue
    End Get
  End Property
#End Region

#Region " Visionassignmentitem.Complete  Property Definitions "
  <VSEditor("tblVisionAssignmentItem", "Complete")>
  Public ReadOnly Property VisionAssignmentItem_Complete() As Boolean
    Get
      If isDesignMode Then
        Return False
      End If
      Dim VM = VisionAssignmentItem_VisionAssignmentItemLK
      If VM Is Nothing Then
        ' Nothing for a Boolean is False, so an unresolved assignment item reads as not
        ' complete.
        Return Nothing
      Else
        Return VM.Complete
      End If
    End Get
  End Property
  Public ReadOnly Property VisionAssignmentItem_Complete_Label() As String
    Get
      'BeginLabelText Method of Gets the current label text property of the Complete
      Dim OutLabelText As String = ""
      If Not UserGetLabelDsc("VisionAssignmentItem_Complete", OutLabelText) Then
        OutLabelText = GetTextString("Complete", "Complete")
      End If
      Return OutLabelText
      'EndLabelText Method of Gets the current label text property of the Complete
    End Get
  End Property
  Public ReadOnly Property VisionAssignmentItem_Complete_Visible() As Boolean
    Get
      'BeginVisibleMethod of Gets the show control property of the Complete
      Select Case UserCodeCheckVisibility("VisionAssignmentItem_Complete")
        Case TortenixCoreEnums.CheckVisibilityEnum.[True]
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.[False]
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UseStandardLogic
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              Return True
            Case Else
              Return True
          End Select
      End Select
      'EndVisibleMethod of Gets the show control property of the Complete
    End Get
  End Property
#End Region

#Region " Visionassignmentitem.Assignmentdate  Property Definitions "
  <VSEditor("tblVisionAssignmentItem", "AssignmentDate")>
  Public ReadOnly Property VisionAssignmentItem_AssignmentDate() As System.Nullable(Of System.DateTime)
    Get
      If isDesignMode Then
        ' The design-mode sample date is converted from a string at run time, so the conversion
        ' depends on the current culture accepting that text.
        Return CType("01-Jan-2000", System.DateTime)
      End If
      Dim VM = VisionAssignmentItem_VisionAssignmentItemLK
      If VM Is Nothing Then
        Return Nothing
      Else
        Return VM.AssignmentDate
      End If
    End Get
  End Property
  Public ReadOnly Property VisionAssignmentItem_AssignmentDate_Formatted() As String
    Get
      Dim OutStr As String = ""
      If Not UserGetFormattedValue("VisionAssignmentItem_AssignmentDate", OutStr) Then
        If VisionAssignmentItem_AssignmentDate.HasValue Then
          ' The month abbreviation follows the UI culture rather than the formatting culture.
          ' The result is a two-digit day, the short month name and a two-digit year, joined by
          ' hyphens.
          OutStr = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", VisionAssignmentItem_AssignmentDate)
        End If
      End If
      Return OutStr
    End Get
  End Property
  Public ReadOnly Property VisionAssignmentItem_AssignmentDate_Label() As String
    Get
      'BeginLabelText Method of Gets the current label text property of the AssignmentDate
      Dim OutLabelText As String = ""
      If Not UserGetLabelDsc("VisionAssignmentItem_AssignmentDate", OutLabelText) Then
        OutLabelText = GetTextString("AssignmentDate", "Assignment Date")
      End If
      Return OutLabelText
      'EndLabelText Method of Gets the current label text property of the AssignmentDate
    End Get
  End Property
  Public ReadOnly Property VisionAssignmentItem_AssignmentDate_Visible() As Boolean
    Get
      'BeginVisibleMethod of Gets the show control property of the AssignmentDate
      Select Case UserCodeCheckVisibility("VisionAssignmentItem_AssignmentDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.[True]
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.[False]
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UseStandardLogic
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              ' A Nullable date with no value compares as Nothing here, so read-only mode hides
              ' the date when it is unset or when no assignment item resolves.
              If VisionAssignmentItem_AssignmentDate Is Nothing Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
      End Select
      'EndVisibleMethod of Gets the show control property of the AssignmentDate
    End Get
  End Property
#End Region

#End Region

#Region " Visionobservationsection Linked DataRow "

#Region "VisionObservationSectionModel Routines"
  Public Property VisionObservationSection_VisionObservationSectionLK As LKVisionObservationSectionViewModel
    Get
      ' The type check is exact, so a subclass of VisionObservationSectionViewModel does not
      ' match. When the parent card is that type, its own lookup is returned whatever ID this
      ' record holds.
      If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(VisionObservationSectionViewModel) Then
        Return CType(ParentCollection.ParentRecordCardViewModel, VisionObservationSectionViewModel).LKVisionObservationSectionViewModel
      ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.VisionObservationSectionLK Is Nothing Then
        Return Nothing
      ElseIf ParentCollection Is Nothing AndAlso VisionObservationSectionLK Is Nothing Then
        Return Nothing
      Else
        ' The cached lookup is searched again only when it is empty or its ID no longer equals
        ' VisionObservationSection. The search is linear, and the first entry with a matching ID
        ' wins.
        If m_VisionObservationSection_VisionObservationSectionLK Is Nothing OrElse m_VisionObservationSection_VisionObservationSectionLK.ID <> VisionObservationSection Then
          If ParentCollection IsNot Nothing Then
            For Each itm As LKVisionObservationSectionViewModel In ParentCollection.VisionObservationSectionLK
              If itm.ID = VisionObservationSection Then
                m_VisionObservationSection_VisionObservationSectionLK = itm
                Exit For
              End If
            Next
          Else 'Passes VisionObservationSection Lookup Class reference to view VisionObservationSection for Master Ensembles only. 
            For Each itm As LKVisionObservationSectionViewModel In VisionObservationSectionLK
              If itm.ID = VisionObservationSection Then
                m_VisionObservationSection_VisionObservationSectionLK = itm
                Exit For
              End If
            Next
          End If
        End If
        Return m_VisionObservationSection_VisionObservationSectionLK
      End If
    End Get
    Set(value As LKVisionObservationSectionViewModel)
      ' Assigning Nothing clears only the cached lookup. VisionObservationSection keeps its
      ' current ID.
      m_VisionObservationSection_VisionObservationSectionLK = value
      If m_VisionObservationSection_VisionObservationSectionLK IsNot Nothing Then
        ' The ID goes through the VisionObservationSection setter, which itself marks the model,
        ' this record and an attached parent collection as modified.
        If VisionObservationSection <> m_VisionObservationSection_VisionObservationSectionLK.ID Then
          VisionObservationSection = m_VisionObservationSection_VisionObservationSectionLK.ID
          If Attached Then
            ParentCollection.Modified = True
          Else
            Modified = True
          End If
        End If
      End If
    End Set
  End Property

  Public ReadOnly Property VisionObservationSection_DisplayName() As String
    Get
      If isDesignMode Then
        Return "(DisplayName)"
      End If
      ' DisplayName is Nothing whenever the section does not resolve to a lookup entry.
      Dim VM = VisionObservationSection_VisionObservationSectionLK
      If VM Is Nothing Then
        Return Nothing
      End If
      Return VM.DisplayName
    End Get
  End Property
#End Region


#Region " Visionobservationsection.Visionobservationsectiondsc  Property Definitions "
  <VSEditor("tblVisionObservationSection", "VisionObservationSectionDsc", MaxLength:=100)>
  Public ReadOnly Property VisionObservationSection_VisionObservationSectionDsc() As String
    Get
      If isDesignMode Then
        Return "(VisionObservationSectionDsc Value)"
      End If
      Dim VM = VisionObservationSection_VisionObservationSectionLK
      If VM Is Nothing Then
        Return Nothing
      Else
        Return VM.VisionObservationSectionDsc
      End If
    End Get
  End Property
  Public ReadOnly Property VisionObservationSection_VisionObservationSectionDsc_Label() As String
    Get
      'BeginLabelText Method of Gets the current label text property of the VisionObservationSectionDsc
      Dim OutLabelText As String = ""
      If Not UserGetLabelDsc("VisionObservationSection_VisionObservationSectionDsc", OutLabelText) Then
        OutLabelText = GetTextString("VisionObservationSectionDsc", "Vision Observation Section")
      End If
      Return OutLabelText
      'EndLabelText Method of Gets the current label text property of the VisionObservationSectionDsc
    End Get
  End Property
  Public ReadOnly Property VisionObservationSection_VisionObservationSectionDsc_Visible() As Boolean
    Get
      'BeginVisibleMethod of Gets the show control property of the VisionObservationSectionDsc
      Select Case UserCodeCheckVisibility("VisionObservationSection_VisionObservationSectionDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.[True]
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.[False]
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UseStandardLogic
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              If VisionObservationSection_VisionObservationSectionDsc = "" Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
      End Select
      'EndVisibleMethod of Gets the show control property of the VisionObservationSectionDsc
    End Get
  End Property
#End Region

#Region " Visionobservationsection.Visionobservationsectionno  Property Definitions "
  <VSEditor("tblVisionObservationSection", "VisionObservationSectionNo")>
  Public ReadOnly Property VisionObservationSection_VisionObservationSectionNo() As System.Byte
    Get
      If isDesignMode Then
        Return 1
      End If
      Dim VM = VisionObservationSection_VisionObservationSectionLK
      If VM Is Nothing Then
        ' Nothing for a Byte is 0, and this field stays visible, so an unresolved section shows
        ' 0.
        Return Nothing
      Else
        Return VM.VisionObservationSectionNo
      End If
    End Get
  End Property
  Public ReadOnly Property VisionObservationSection_VisionObservationSectionNo_Label() As String
    Get
      'BeginLabelText Method of Gets the current label text property of the VisionObservationSectionNo
      Dim OutLabelText As String = ""
      If Not UserGetLabelDsc("VisionObservationSection_VisionObservationSectionNo", OutLabelText) Then
        OutLabelText = GetTextString("VisionObservationSectionNo", "Vision Observation Section No")
      End If
      Return OutLabelText
      'EndLabelText Method of Gets the current label text property of the VisionObservationSectionNo
    End Get
  End Property
  Public ReadOnly Property VisionObservationSection_VisionObservationSectionNo_Visible() As Boolean
    Get
      'BeginVisibleMethod of Gets the show control property of the VisionObservationSectionNo
      Select Case UserCodeCheckVisibility("VisionObservationSection_VisionObservationSectionNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.[True]
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.[False]
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UseStandardLogic
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              Return True
            Case Else
              Return True
          End Select
      End Select
      'EndVisibleMethod of Gets the show control property of the VisionObservationSectionNo
    End Get
  End Property
#End Region

#Region " Visionobservationsection.Visionobservation  Property Definitions "
  <VSEditor("tblVisionObservationSection", "VisionObservation")>
  Public ReadOnly Property VisionObservationSection_VisionObservation() As System.Guid
    Get
      'Cascading Lookups allow the user to be guided through the choices to select a required Options by filtering the subsequent Options based on the parent values selected.
      If isDesignMode Then
        Return New Guid("00000000-0000-0000-0000-000000000000")
      End If
      Dim VM = VisionObservationSection_VisionObservationSectionLK
      If VM Is Nothing Then
        ' An unresolved section yields Guid.Empty, because Nothing for a Guid is its default
        ' value.
        Return Nothing
      Else
        Return VM.VisionObservation
      End If
    End Get
  End Property
  Public ReadOnly Property VisionObservationSection_VisionObservation_Label() As String
    Get
      'BeginLabelText Method of Gets the current label text property of the VisionObservation
      Dim OutLabelText As String = ""
      If Not UserGetLabelDsc("VisionObservationSection_VisionObservation", OutLabelText) Then
        OutLabelText = GetTextString("VisionObservation", "Vision Observation")
      End If
      Return OutLabelText
      'EndLabelText Method of Gets the current label text property of the VisionObservation
    End Get
  End Property
  Public ReadOnly Property VisionObservationSection_VisionObservation_Visible() As Boolean
    Get
      'BeginVisibleMethod of Gets the show control property of the VisionObservation
      Select Case UserCodeCheckVisibility("VisionObservationSection_VisionObservation")
        Case TortenixCoreEnums.CheckVisibilityEnum.[True]
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.[False]
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UseStandardLogic
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              Return True
            Case Else
              Return True
          End Select
      End Select
      'EndVisibleMethod of Gets the show control property of the VisionObservation
    End Get
  End Property
#End Region

#Region " Visionobservationsection.Sectionexplanation  Property Definitions "
  <VSEditor("tblVisionObservationSection", "SectionExplanation", MaxLength:=4000)>
  Public ReadOnly Property VisionObservationSection_SectionExplanation() As String
    Get
      If isDesignMode Then
        Return "(SectionExplanation Value)"
      End If
      Dim VM = VisionObservationSection_VisionObservationSectionLK
      If VM Is Nothing Then
        Return Nothing
      Else
        Return VM.SectionExplanation
      End If
    End Get
  End Property
  Public ReadOnly Property VisionObservationSection_SectionExplanation_Label() As String
    Get
      'BeginLabelText Method of Gets the current label text property of the SectionExplanation
      Dim OutLabelText As String = ""
      If Not UserGetLabelDsc("VisionObservationSection_SectionExplanation", OutLabelText) Then
        OutLabelText = GetTextString("SectionExplanation", "Section Explanation")
      End If
      Return OutLabelText
      'EndLabelText Method of Gets the current label text property of the SectionExplanation
    End Get
  End Property
  Public ReadOnly Property VisionObservationSection_SectionExplanation_Visible() As Boolean
    Get
      'BeginVisibleMethod of Gets the show control property of the SectionExplanation
      Select Case UserCodeCheckVisibility("VisionObservationSection_SectionExplanation")
        Case TortenixCoreEnums.CheckVisibilityEnum.[True]
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.[False]
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UseStandardLogic
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              If VisionObservationSection_SectionExplanation = "" Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
      End Select
      'EndVisibleMethod of Gets the show control property of the SectionExplanation
    End Get
  End Property
#End Region

#Region " Visionobservationsection.Colourhex  Property Definitions "
  <VSEditor("tblVisionObservationSection", "ColourHex", MaxLength:=7)>
  Public ReadOnly Property VisionObservationSection_ColourHex() As String
    Get
      If isDesignMode Then
        Return "(ColourHex Value)"
      End If
      Dim VM = VisionObservationSection_VisionObservationSectionLK
      If VM Is Nothing Then
        Return Nothing
      Else
        Return VM.ColourHex
      End If
    End Get
  End Property
  Public ReadOnly Property VisionObservationSection_ColourHex_Label() As String
    Get
      'BeginLabelText Method of Gets the current label text property of the ColourHex
      Dim OutLabelText As String = ""
      If Not UserGetLabelDsc("VisionObservationSection_ColourHex", OutLabelText) Then
        OutLabelText = GetTextString("ColourHex", "Colour Hex")
      End If
      Return OutLabelText
      'EndLabelText Method of Gets the current label text property of the ColourHex
    End Get
  End Property
  Public ReadOnly Property VisionObservationSection_ColourHex_Visible() As Boolean
    Get
      'BeginVisibleMethod of Gets the show control property of the ColourHex
      Select Case UserCodeCheckVisibility("VisionObservationSection_ColourHex")
        Case TortenixCoreEnums.CheckVisibilityEnum.[True]
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.[False]
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UseStandardLogic
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              If VisionObservationSection_ColourHex = "" Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
      End Select
      'EndVisibleMethod of Gets the show control property of the ColourHex
    End Get
  End Property
#End Region

#Region " Visionobservationsection.Archive  Property Definitions "
  <VSEditor("tblVisionObservationSection", "Archive")>
  Public ReadOnly Property VisionObservationSection_Archive() As Boolean
    Get
      If isDesignMode Then
        Return False
      End If
      Dim VM = VisionObservationSection_VisionObservationSectionLK
      If VM Is Nothing Then
        ' Nothing for a Boolean is False, so an unresolved section reads as not archived.
        Return Nothing
      Else
        Return VM.Archive
      End If
    End Get
  End Property
  Public ReadOnly Property VisionObservationSection_Archive_Label() As String
    Get
      'BeginLabelText Method of Gets the current label text property of the Archive
      Dim OutLabelText As String = ""
      If Not UserGetLabelDsc("VisionObservationSection_Archive", OutLabelText) Then
        OutLabelText = GetTextString("Archive", "Archive")
      End If
      Return OutLabelText
      'EndLabelText Method of Gets the current label text property of the Archive
    End Get
  End Property
  Public ReadOnly Property VisionObservationSection_Archive_Visible() As Boolean
    Get
      'BeginVisibleMethod of Gets the show control property of the Archive
      Select Case UserCodeCheckVisibility("VisionObservationSection_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.[True]
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.[False]
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.UseStandardLogic
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnly
              Return True
            Case Else
              Return True
          End Select
      End Select
      'EndVisibleMethod of Gets the show control property of the Archive
    End Get
  End Property
#End Region
#End Region

#End Region

  Public Shared ReadOnly Property VisionObservationSectionResponseViewModel_DesignMode() As VisionObservationSectionResponseViewModel
    Get
      'BeginDesignMode
      ' DesignMode Constructor Method for VisionObservationSectionResponseViewModel
      Dim VM As New VisionObservationSectionResponseViewModel(New VisionObservationSectionResponseViewModelCollection(), True)
      Dim DesignModeItem As New VisionObservationSectionResponseModel
      ' A blank model is assigned so the property setters and getters have an ItemModel to work
      ' against.
      VM.ItemModelBase = DesignModeItem
      Return VM
      'EndDesignMode
    End Get
  End Property

#Region " Item Data Retrieval "
  ''' <summary>
  ''' Looks up the item using the ID value supplied and populates the viewmodel.
  ''' </summary>
  ''' <param name="ID">Record ID of the item to retrieve.</param>
  ''' <param name="IncludeDependantsMask">Masks intiating the return of any linked records on other tables which are linked to the main record selected</param>
  ''' <remarks></remarks>
  Public Overrides Async Function GetItem(ByVal ID As System.Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
    ' The ID is stored first because the overload below loads by Me.ID.
    Me.ID = ID
    Return Await GetItem(IncludeDependantsMask)
  End Function

  ''' <summary>
  ''' Retrieves the current item entity record on the VisionObservationSectionResponse table
  ''' </summary>
  ''' <param name="IncludeDependantsMask">Masks intiating the return of any linked records on other tables which are linked to the main record selected</param>
  ''' <remarks></remarks>
  ''' <exception cref="System.Data.SqlClient.SqlException"></exception>
  ''' <exception cref="System.Exception"></exception>
  Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
    Dim VisionObservationSectionResponseProxy As VisionObservationSectionResponseProxy
    Dim VisionObservationSectionResponseResult As Tortenix.Xperios.Core.ServerModelReplyContext(Of VisionObservationSectionResponseModel)
    'BeginGetter Method to create a proxy to dataproxy for tblVisionObservationSectionResponse
    Me.IncludeDependantsMask = IncludeDependantsMask
    ' When no update is required, this returns a fresh reply without touching the proxy, the
    ' lookups or ItemModel.
    If Not UpdateRequired() Then Return New ServerReplyContext
    ' A record inside a collection uses the collection's shared lookup lists, so lookups are
    ' loaded here only for a standalone record.
    If ParentCollection IsNot Nothing Then
      'Close Scope block
    Else
      LookupsLoaded = Await LoadLookups()
    End If
    ' BeforeGetItem runs after the lookups are in place and before the proxy call.
    BeforeGetItem()
    VisionObservationSectionResponseProxy = New VisionObservationSectionResponseProxy
    VisionObservationSectionResponseResult = Await VisionObservationSectionResponseProxy.GetVisionObservationSectionResponseAsync(ID, False)
    ' If the proxy call fails, the failed reply is passed back unchanged and the current
    ' ItemModel is left in place.
    If VisionObservationSectionResponseResult.Success Then
      ' A successful call that returns no model is turned into a failed reply with a not-found
      ' error. In that case ItemModel keeps whatever it held before.
      If VisionObservationSectionResponseResult.Model Is Nothing Then
        VisionObservationSectionResponseResult.ResultInformation = ""
        VisionObservationSectionResponseResult.Success = False
        VisionObservationSectionResponseResult.ErrorContext = New ErrorContext(String.Format("VisionObservationSectionResponse with ID {0} not found", ID), "", "")
        Return VisionObservationSectionResponseResult.ToServerReplyContext
      Else
        ItemModel = VisionObservationSectionResponseResult.Model
        ' LoadLinkedTables and AfterGetItem see the new ItemModel but run before the change
        ' broadcast.
        LoadLinkedTables()
        AfterGetItem()
        ' An empty property name signals that every property changed, so all bindings re-read
        ' the new ItemModel.
        RaisePropertyChanged("")
        ' Modified is cleared last, after AfterGetItem and the property-changed broadcast. A
        ' freshly loaded record therefore reads as unmodified even if those steps touched any
        ' properties.
        Modified = False
      End If
    End If
    Return VisionObservationSectionResponseResult.ToServerReplyContext
  End Function
#End Region

#Region " Save Methods "
  'Saves the VisionObservationSectionResponseModel to the DataBase via the VisionObservationSectionResponseProxy.
  'All Validation, Business and Security rules are run before before the Data Object is committed to the database.
  'The UserCode Section wraps the Updates and/or Deletes so that the UserCode can be executed in a single transaction with any user sql calls.
  Public Overrides Async Function Save() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
    Dim ReplyContext As Tortenix.Xperios.Core.ServerReplyContext = OKToSave()
    If Not ReplyContext.Success Then
      Return ReplyContext
    End If
    ' The proxy update runs only if the before-update user code succeeds. Its reply replaces the
    ' earlier one, so any failure at any stage is what the caller sees.
    ReplyContext = Await BeforeUpdateUserCode()
    'Save the data only if no save errors have occured.
    If ReplyContext.Success Then
      Dim VisionObservationSectionResponseProxy As New VisionObservationSectionResponseProxy
      ReplyContext = Await VisionObservationSectionResponseProxy.UpdateVisionObservationSectionResponseAsync(ItemModel, False)
      If ReplyContext.Success Then
        ReplyContext = Await AfterUpdateUserCode()
        If ReplyContext.Success Then
          Modified = False
          ' The sync copy is written only after the database update and the after-update user
          ' code both succeed. Modified is cleared before it runs.
          Await UpdateLKData(VisionObservationSectionResponseProxy)
        End If
      End If
    End If
    Return ReplyContext
  End Function

  Public Async Function UpdateLKData(VisionObservationSectionResponseProxy As VisionObservationSectionResponseProxy) As Task
    ' Added and modified records push a full copy of all five fields. Deleted records push only
    ' the key. Any other state sends nothing.
    If ItemModel.WasAddedOrModified() Then
      ' The values are read through the view-model properties, which take them from ItemModel
      ' when it is set.
      Dim SyncItem As New syncVisionObservationSectionResponseModel With {
        .VisionObservationSectionResponse = VisionObservationSectionResponse,
        .VisionAssignmentItem = VisionAssignmentItem,
        .VisionObservationSection = VisionObservationSection,
        .Target = Target,
        .CPD = CPD}
      Await VisionObservationSectionResponseProxy.UpdateVisionObservationSectionResponseToSyncAsync(True, SyncItem, False)
    ElseIf ItemModel.WasDeleted() Then
      ' A delete is mirrored by key only, so the sync record is removed without the other fields
      ' being sent.
      Await VisionObservationSectionResponseProxy.DeleteVisionObservationSectionResponseToSyncAsync(True, VisionObservationSectionResponse, False)
    End If
  End Function
#End Region

#Region " Load Lookups"
  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    If LookupsLoaded Then Return True
    ' The flag is set before the first await, so a second call made while this one is still
    ' loading returns True at once, before either list is filled. A load whose proxy calls fail
    ' still counts as loaded and is not tried again.
    LookupsLoaded = True
    Dim VisionAssignmentItemLKProxy As New VisionAssignmentItemProxy
    ' Because of ConfigureAwait(False), the rest of this method may run on a thread-pool thread
    ' instead of the caller's context. That includes the list assignments and the
    ' RaisePropertyChanged calls.
    Dim VisionAssignmentItemLKResult = Await VisionAssignmentItemLKProxy.VisionAssignmentItemLookupAsync("", False).ConfigureAwait(False)
    Dim VisionAssignmentItemList As New List(Of LKVisionAssignmentItemViewModel)
    If VisionAssignmentItemLKResult.Success Then
      ' Each lookup model is wrapped in its own lookup view model, so bindings see view models
      ' rather than raw models.
      For Each itm As LKVisionAssignmentItemModel In VisionAssignmentItemLKResult.ModelList
        Dim noCommitVM As New LKVisionAssignmentItemViewModel
        noCommitVM.LKVisionAssignmentItemModel = itm
        VisionAssignmentItemList.Add(noCommitVM)
      Next
      VisionAssignmentItemLK = VisionAssignmentItemList
    Else
      ' A failed lookup leaves an empty list rather than Nothing. Available items then come back
      ' empty, and ID resolution finds no match.
      VisionAssignmentItemLK = New List(Of LKVisionAssignmentItemViewModel)
    End If
    RaisePropertyChanged("AvailableVisionAssignmentItemLK")
    RaisePropertyChanged("VisionAssignmentItem_DisplayName")
    RaisePropertyChanged("VisionAssignmentItem_DisplayName")

    Dim VisionObservationSectionLKProxy As New VisionObservationSectionProxy
    Dim VisionObservationSectionLKResult = Await VisionObservationSectionLKProxy.VisionObservationSectionLookupAsync("", False).ConfigureAwait(False)
    Dim VisionObservationSectionList As New List(Of LKVisionObservationSectionViewModel)
    If VisionObservationSectionLKResult.Success Then
      For Each itm As LKVisionObservationSectionModel In VisionObservationSectionLKResult.ModelList
        Dim noCommitVM As New LKVisionObservationSectionViewModel
        noCommitVM.LKVisionObservationSectionModel = itm
        VisionObservationSectionList.Add(noCommitVM)
      Next
      VisionObservationSectionLK = VisionObservationSectionList
    Else
      ' A failed lookup leaves an empty list rather than Nothing. Available items then come back
      ' empty, and ID resolution finds no match.
      VisionObservationSectionLK = New List(Of LKVisionObservationSectionViewModel)
    End If
    RaisePropertyChanged("AvailableVisionObservationSectionLK")
    RaisePropertyChanged("VisionObservationSection_DisplayName")
    RaisePropertyChanged("VisionObservationSection_DisplayName")


    Return True
  End Function
#End Region

End Class
