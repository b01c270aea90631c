' Wraps the server's on-line availability rows for service types in bindable view models. GetItems
' fetches the rows through the proxy and hands them to LoadList, which rebuilds vmList. Each item
' attaches itself to the collection's vmList when its constructor is called with Attach set to
' True. Item setters write through to the shared model, flag the item, the model and an attached
' parent collection as modified, and report the original value. Design-mode properties give
' placeholder data when Bootstrapper.isDesignMode is set.
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.Cache
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Zendevio.ViewModels.Extensions
#Region "Collection Class"
Partial Public Class ServiceType_SelectOnLineAvailabilityViewModelCollection
  Inherits ListBaseViewModelCollection(Of ServiceType_SelectOnLineAvailabilityViewModel)

#Region "Constructor"
  Public Sub New()
  End Sub

  ''' <summary>
  ''' Builds a standalone collection: the record-card and parent view model links are cleared and
  ''' the dependency flag is reset, so only the container link is kept.
  ''' </summary>
  Public Sub New(ParentContainerViewModel As IContainerViewModel)
    ParentRecordCardViewModel = Nothing
    ParentViewModel = Nothing
    IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel
  End Sub

  ''' <summary>
  ''' When no ParentViewModel is given, the record card doubles as the parent view model.
  ''' </summary>
  Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing)
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.ParentContainerViewModel = ParentContainerViewModel
  End Sub
#End Region

#Region "List Load"
  ''' <summary>
  ''' On a failed reply the existing vmList is kept as it is, but SetSelected still runs if that
  ''' list is not empty.
  ''' </summary>
  Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of ServiceType_SelectOnLineAvailabilityModel))
    If ServerReply.Success Then
      vmList.Clear()
      For Each row In ServerReply.ModelList
        ' Nothing else uses this variable; the constructor with Attach True is what appends the
        ' new item to vmList.
        Dim myViewModel = New ServiceType_SelectOnLineAvailabilityViewModel(Me, True) With {.ItemModel = row}
      Next
      RaisePropertyChanged("vmList")
      RaisePropertyChanged("vmFilteredList")
    End If
    If vmList.Count > 0 Then
      SetSelected(-1, True)
    End If
  End Sub
#End Region

#Region "VMAdd"
  ''' <summary>
  ''' The item is attached to this collection's vmList by its constructor, so the caller does not
  ''' add it again.
  ''' </summary>
  Public Function Add(ServiceType_SelectOnLineAvailabilityModel As ServiceType_SelectOnLineAvailabilityModel) As ServiceType_SelectOnLineAvailabilityViewModel
    Dim vmServiceType_SelectOnLineAvailability As New ServiceType_SelectOnLineAvailabilityViewModel(Me, True) With {.ItemModel = ServiceType_SelectOnLineAvailabilityModel}
    Return vmServiceType_SelectOnLineAvailability
  End Function
#End Region

#Region "Refresh Modfied Item"
  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    'CODEGEN : No Refresh Implemented

  End Sub
#End Region

#Region "Design Mode"
  Public Shared ReadOnly Property ServiceType_SelectOnLineAvailabilityViewModelCollection_DesignMode As ServiceType_SelectOnLineAvailabilityViewModelCollection
    Get
      ' The design-mode collection has no container and holds one placeholder item.
      Dim vmTestCollection = New ServiceType_SelectOnLineAvailabilityViewModelCollection(Nothing)
      vmTestCollection.vmList.Add(ServiceType_SelectOnLineAvailabilityViewModel.ServiceType_SelectOnLineAvailabilityViewModel_DesignMode)
      Return vmTestCollection
    End Get
  End Property
#End Region

#Region "Get Items"
  ''' <summary>
  ''' The reply is returned after LoadList has run, so callers can check Success or read ModelList
  ''' while vmList already holds the rows.
  ''' </summary>
  Public Async Function GetItems() As Task(Of ServerModelListReplyContext(Of ServiceType_SelectOnLineAvailabilityModel))
    Dim Proxy As New ServiceTypeProxy
    Dim ServerReply = Await Proxy.SelectOnLineAvailabilityAsync(False)
    LoadList(ServerReply)
    Return ServerReply
  End Function
#End Region


#Region "Load Lookups"
  ''' <summary>
  ''' No lookups are loaded, and the task always completes with True.
  ''' </summary>
  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    'Get Lookups here _ for use in CodeTables
    Return Await Task.FromResult(True)
  End Function
#End Region


End Class
#End Region

#Region "View Model Class"
Partial Public Class ServiceType_SelectOnLineAvailabilityViewModel
  Inherits ListItemBaseViewModel

#Region "Parent List"
  Public Property ParentCollection As ServiceType_SelectOnLineAvailabilityViewModelCollection
#End Region

#Region "Item Model"
  Public Property ItemModel As ServiceType_SelectOnLineAvailabilityModel
    Get
      Return ItemModelBase
    End Get
    Set(value As ServiceType_SelectOnLineAvailabilityModel)
      ItemModelBase = value
    End Set
  End Property
#End Region

#Region "ServiceTypeCategory - FIELD"
  <VSEditor("tblServiceTypeCategory", "ServiceTypeCategory")>
  Public Property ServiceTypeCategory As Byte
    Get
      ' The designer sees 1, and a missing ItemModel reads as 0, so bindings never dereference
      ' Nothing.
      If Bootstrapper.isDesignMode Then Return 1
      Return If(ItemModel Is Nothing, 0, ItemModel.ServiceTypeCategory)
    End Get
    Set(value As Byte)
      ' The setter requires ItemModel to be set. The original value is captured before
      ' ChangePropertyValue so that PropertyModified can report it.
      Dim vOriginalValue = ItemModel.ServiceTypeCategory
      If ChangePropertyValue(ItemModel.ServiceTypeCategory, value, "ServiceTypeCategory") Then
        RaisePropertyChanged("ServiceTypeCategory")
      End If
      ' The item, its model and an attached parent collection are marked modified even when
      ' ChangePropertyValue returns False for an unchanged value.
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified("ServiceTypeCategory", vOriginalValue, True)
    End Set
  End Property

  Public ReadOnly Property ServiceTypeCategory_Label As String
    Get
      Dim vLabel As String = ""
      ' A user-defined label wins; otherwise the text lookup is used, falling back to the English
      ' default.
      If Not UserGetLabelDsc("ServiceTypeCategory", vLabel) Then
        vLabel = EnsembleViewModel.GetTextString("ServiceTypeCategory", "Service Type Category")
      End If
      Return vLabel
    End Get
  End Property

  Public ReadOnly Property ServiceTypeCategory_Visible As Boolean
    Get
      ' DefaultVisible and DefaultVisibleWithView give True, and any other result hides the field.
      Select Case UserCodeCheckVisibility("ServiceTypeCategory")
        Case CheckVisibilityEnum.DefaultInvisible
          Return False
        Case CheckVisibilityEnum.DefaultVisible
          Return True
        Case CheckVisibilityEnum.DefaultVisibleWithView
          If ViewMode = ViewModeEnum.Null Then
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ServiceTypeCategory_ToolTip As String
    Get
      Dim vToolTip As String = UserDefinedToolTip("ServiceTypeCategory")
      ' Because VB string comparison treats Nothing as equal to "", a missing user tooltip also
      ' gets the default text.
      If vToolTip = "" Then
        vToolTip = "Enter ServiceTypeCategory"
      End If
      Return vToolTip
    End Get
  End Property
#End Region

#Region "ServiceTypeCategoryDsc - FIELD"
  <VSEditor("tblServiceTypeCategory", "ServiceTypeCategoryDsc", MaxLength:=50)>
  Public Property ServiceTypeCategoryDsc As String
    Get
      If Bootstrapper.isDesignMode Then Return "(ServiceTypeCategoryDsc Value)"
      Return If(ItemModel Is Nothing, Nothing, ItemModel.ServiceTypeCategoryDsc)
    End Get
    Set(value As String)
      ' Assigning Nothing is ignored, so the stored description and the modified flags stay as
      ' they were.
      If value Is Nothing Then
        Return
      End If
      Dim vOriginalValue = ItemModel.ServiceTypeCategoryDsc
      If ChangePropertyValue(ItemModel.ServiceTypeCategoryDsc, value, "ServiceTypeCategoryDsc") Then
        RaisePropertyChanged("ServiceTypeCategoryDsc")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified("ServiceTypeCategoryDsc", vOriginalValue, True)
    End Set
  End Property

  Public ReadOnly Property ServiceTypeCategoryDsc_Label As String
    Get
      Dim vLabel As String = ""
      If Not UserGetLabelDsc("ServiceTypeCategoryDsc", vLabel) Then
        vLabel = EnsembleViewModel.GetTextString("ServiceTypeCategoryDsc", "Service Type Category")
      End If
      Return vLabel
    End Get
  End Property

  Public ReadOnly Property ServiceTypeCategoryDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceTypeCategoryDsc")
        Case CheckVisibilityEnum.DefaultInvisible
          Return False
        Case CheckVisibilityEnum.DefaultVisible
          Return True
        Case CheckVisibilityEnum.DefaultVisibleWithView
          ' In Null view mode an empty description hides the field. For example, Nothing or ""
          ' gives False, while "Online" gives True.
          If ViewMode = ViewModeEnum.Null Then
            If ServiceTypeCategoryDsc = "" Then
              Return False
            End If
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ServiceTypeCategoryDsc_ToolTip As String
    Get
      Dim vToolTip As String = UserDefinedToolTip("ServiceTypeCategoryDsc")
      If vToolTip = "" Then
        vToolTip = "Enter ServiceTypeCategoryDsc"
      End If
      Return vToolTip
    End Get
  End Property
#End Region

#Region "User Code Layout Properties"
  Public ReadOnly Property FormWidth As Integer
    Get
      ' Only a positive user width is used. For example, 0 or -5 falls back to 800. The user width
      ' is read a second time when it is returned.
      If UserGetFormWidth() > 0 Then
        Return UserGetFormWidth()
      End If
      Return 800
    End Get
  End Property

  Public ReadOnly Property FormHeight As Integer
    Get
      ' Same rule as FormWidth, with 300 as the fallback height.
      If UserGetFormHeight() > 0 Then
        Return UserGetFormHeight()
      End If
      Return 300
    End Get
  End Property
#End Region

#Region "Container Helpers"
  ''' <summary>
  ''' Both container links come from ParentCollection, so a detached or design-mode item returns
  ''' Nothing.
  ''' </summary>
  Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
    Get
      If ParentCollection Is Nothing Then
        Return Nothing
      End If
      Return ParentCollection.ParentRecordCardViewModel
    End Get
  End Property
  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      If ParentCollection Is Nothing Then
        Return Nothing
      End If
      Return ParentCollection.ParentContainerViewModel
    End Get
  End Property
#End Region

#Region "Constructor"
  Public Sub New(ParentCollection As ServiceType_SelectOnLineAvailabilityViewModelCollection, Attach As Boolean)
    ' In design mode no parent is stored and the item is neither attached nor added to any list.
    ' Initialisation still runs in both cases.
    If Not Bootstrapper.isDesignMode Then
      Me.ParentCollection = ParentCollection
      Attached = Attach
      If Attach Then
        Me.ParentCollection.vmList.Add(Me)
      End If
    End If
    ViewModelInitialisation()
  End Sub

#End Region

#Region "View Model Initialisation"
  Private Sub ViewModelInitialisation()

    'Default Selected Tab
    SelectedTabIndex = 0

    ItemTypeDsc = "ServiceType_SelectOnLineAvailabilitys"
    ' The menu toolbar is only defined at run time.
    If Not Bootstrapper.isDesignMode Then
      DefineMenuToolBar()
    End If
  End Sub
#End Region


#Region "Clone Model"
  Public Shared ReadOnly Property ServiceType_SelectOnLineAvailabilityViewModel_DesignMode As ServiceType_SelectOnLineAvailabilityViewModel
    Get
      ' The item is given a fresh empty collection. Outside design mode it attaches to that
      ' collection, and it is given a blank model so its properties return defaults.
      Dim vmServiceType_SelectOnLineAvailability = New ServiceType_SelectOnLineAvailabilityViewModel(New ServiceType_SelectOnLineAvailabilityViewModelCollection, True)
      Dim vmServiceType_SelectOnLineAvailabilityModel = New ServiceType_SelectOnLineAvailabilityModel
      vmServiceType_SelectOnLineAvailability.ItemModel = vmServiceType_SelectOnLineAvailabilityModel

      Return vmServiceType_SelectOnLineAvailability
    End Get
  End Property
#End Region

End Class
#End Region
