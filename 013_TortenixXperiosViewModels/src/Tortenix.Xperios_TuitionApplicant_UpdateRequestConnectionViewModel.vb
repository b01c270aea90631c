Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' TuitionApplicant_UpdateRequestConnectionViewModelCollection class
''' </summary>
Public Class TuitionApplicant_UpdateRequestConnectionViewModelCollection
  Inherits ListBaseViewModelCollection(Of TuitionApplicant_UpdateRequestConnectionViewModel)
  ' ****************************************************************************
  ' Class constructor.
  ''' <summary>
  ''' Initialises a new intsance of the TuitionApplicant_UpdateRequestConnectionViewModelCollection class.
  ''' </summary>
  Public Sub New()
  End Sub
  ' ****************************************************************************
  ' ViewModel constructor.
  ''' <summary>
  ''' Initialises a new intsance of the TuitionApplicant_UpdateRequestConnectionViewModelCollection class using parent ViewModels.
  ''' </summary>
  ''' <param name="ParentContainerViewModel">Optional ContainerViewModel that is the container for this TuitionApplicant_UpdateRequestConnectionViewModelCollection ViewModelCollection.</param>
  Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
    ' This constructor makes a standalone collection: both parent links are cleared and only the
    ' container is kept. All links are set before InitialiseViewModel and DefineMenuToolBar run,
    ' so those calls see the final values.
    MyBase.New() 'Initialise the BaseViewModel.
    ' Set the ParentModelModels to null as this ViewModelCollection has no parent models.
    ParentUpdateableViewModel = Nothing
    ' Set the ParentViewModel to null as this ViewModelCollection has no parent ViewModels.
    ParentViewModel = Nothing
    ' Set the IsDependancyViewModel flag to false.
    IsDependancyViewModel = False
    ' Set the ContainerViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel
    ' Initialise the ViewModel.
    InitialiseViewModel()
    ' Define any Menu/ToolBar items for this ViewModel.
    DefineMenuToolBar()
  End Sub
  ' ****************************************************************************
  ' ViewModel constructor.
  ''' <summary>
  ''' Initialises a new intsance of the TuitionApplicant_UpdateRequestConnectionViewModelCollection class using parent ViewModels.
  ''' </summary>
  ''' <param name="ParentUpdateableViewModel">Updateable Parent ViewModel that loads the models for this ViewModelCollection.</param>
  ''' <param name="ParentContainerViewModel">Optional ContainerViewModel that is the container for this TuitionApplicant_UpdateRequestConnectionViewModelCollection ViewModelCollection.</param>
  ''' <param name="ParentViewModel">Optional Parent ViewModel that loads the models for this ViewModelCollection.</param>
  Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
    MyBase.New() 'Initialise the BaseViewModel.
    ' Set the ParentUpdateableViewModel.
    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    ' Set the ParentViewModel, defaulting to the ParentUpdateableViewModel.
    If ParentViewModel Is Nothing = True Then
      ' An omitted ParentViewModel falls back to the updateable parent, so it is Nothing here only
      ' when both arguments are Nothing.
      Me.ParentViewModel = ParentUpdateableViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    ' Set the ContainerViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel
    ' Initialise the ViewModel.
    InitialiseViewModel()
    ' Define any Menu/ToolBar items for this ViewModel.
    DefineMenuToolBar()
  End Sub
  ' ****************************************************************************
  ''' <summary>
  ''' Adds a new TuitionApplicant_UpdateRequestConnectionViewModel based on a TuitionApplicant_UpdateRequestConnectionModel into the Collection.
  ''' </summary>
  ''' <param name="TuitionApplicant_UpdateRequestConnectionModel">The TuitionApplicant_UpdateRequestConnectionModel to add.</param>
  Public Function Add(ByVal TuitionApplicant_UpdateRequestConnectionModel As TuitionApplicant_UpdateRequestConnectionModel) As TuitionApplicant_UpdateRequestConnectionViewModel
    ' Passing True makes the constructor add the item to VmList itself, and ItemModel is assigned
    ' only afterwards. Unlike LoadListAsync, this neither calls InitialiseDataloadAsync nor raises
    ' a list change.
    Dim NewTuitionApplicant_UpdateRequestConnectionViewModel = New TuitionApplicant_UpdateRequestConnectionViewModel(Me, True) With {.ItemModel = TuitionApplicant_UpdateRequestConnectionModel}
    Return NewTuitionApplicant_UpdateRequestConnectionViewModel
  End Function
  ' ****************************************************************************
  ''' <summary>
  ''' Asynchronously gets all TuitionApplicant_UpdateRequestConnectionModel Models into the TuitionApplicant_UpdateRequestConnectionViewModelCollection.
  ''' </summary>
  Public Async Function GetItemsAsync(TuitionApplicant As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_UpdateRequestConnectionModel))
    ' ****************************************************************************
    ' Important note: None async version of GetItems not available in Xperios Web API.
    ' *****************************************************************************
    Dim ServerReply As ServerModelListReplyContext(Of TuitionApplicant_UpdateRequestConnectionModel)
    ' A new proxy is built on each call, taking UseMaster as it stands at that moment.
    ServerReply = Await New TuitionApplicantProxy(UseMaster, False).UpdateRequestConnectionAsync(TuitionApplicant)
    ' Load the list of models into the ViewModels Model List.
    Await LoadListAsync(ServerReply)
    ' return the Server Reply
    Return ServerReply
  End Function
  ' ****************************************************************************
  ''' <summary>
  ''' Waits for all TuitionApplicant_UpdateRequestConnectionModel Model into the TuitionApplicant_UpdateRequestConnectionViewModelCollection.
  ''' </summary>
  ''' <param name="ServerReply">Server return from GetItems.</param>
  Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of TuitionApplicant_UpdateRequestConnectionModel)) As Task
    ' Are we successful?
    If ServerReply.Success = True Then
      ' Clear the existing ViewModel list.
      VmList.Clear()
      ' Load the ModelsList into the collection.
      For Each Model In ServerReply.ModelList
        ' Create a new TuitionApplicant_UpdateRequestConnectionViewModel and attach this model to it.
        Await (New TuitionApplicant_UpdateRequestConnectionViewModel(Me, True) With {.ItemModel = Model}).InitialiseDataloadAsync()
      Next
      ' Raised once after the whole loop, not once per item. On a failed reply the old items are
      ' neither cleared nor replaced, yet the refresh below still runs.
      RaisePropertyChanged("vmList")
    End If
    ' Refresh the Model list.
    RefreshCollectionList(SetCurrentRecordEnum.FirstRecord)
  End Function
End Class
' ****************************************************************************
''' <summary>
''' TuitionApplicant_UpdateRequestConnectionViewModel class
''' </summary>
Public Class TuitionApplicant_UpdateRequestConnectionViewModel
  Inherits ListItemBaseViewModel
  ' ****************************************************************************

  Public ReadOnly Property ParentCollection As TuitionApplicant_UpdateRequestConnectionViewModelCollection
    Get
      ' In design mode the constructor never sets ParentListCollection, so this returns Nothing
      ' there.
      Return ParentListCollection
    End Get
  End Property
  Public Property ItemModel As TuitionApplicant_UpdateRequestConnectionModel
    Get
      Return ItemModelBase
    End Get
    Set(ByVal value As TuitionApplicant_UpdateRequestConnectionModel)
      ItemModelBase = value
    End Set
  End Property

  ''' <summary>
  ''' Sets or gets the ItemModel's LinesUpdated Property.
  ''' </summary>
  <VSEditor("", "LinesUpdated")>
  Public Property LinesUpdated As Integer
    Get
      ' Design mode returns a fixed 1 so the designer shows a sample value without a model.
      If Bootstrapper.IsDesignMode = True Then Return 1
      If ItemModel Is Nothing = False Then Return ItemModel.LinesUpdated
      ' Nothing for an Integer is 0, so a missing model reads the same as a stored 0.
      Return Nothing
    End Get
    Set(ByVal value As Integer)
      If ItemModel Is Nothing = False Then
        ' The old value is kept so PropertyModified receives what was there before the change.
        Dim CheckValue = ItemModel.LinesUpdated
        ' Only the change notification depends on ChangePropertyValue; the model and view model
        ' are marked modified even when the new value equals the old one.
        If ChangePropertyValue(Of Integer)(ItemModel.LinesUpdated, value, "LinesUpdated") = True Then RaisePropertyChanged("LinesUpdated")
        ItemModel.MarkAsModified()
        ' A detached item does not flag its collection as modified.
        If Attached = True Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of Integer)("LinesUpdated", CheckValue, True)
      End If
    End Set
  End Property
'' Returns the label for this property.
  ''' <summary>
  ''' Gets the LinesUpdated Field's Label.
  ''' </summary>
  Public ReadOnly Property LinesUpdated_Label As String
    Get
      Dim Label As String = ""
      ' A user-defined label wins; otherwise the language string for LinesUpdated is used, with
      ' "Lines Updated" as its default text.
      If UserGetLabelDsc("LinesUpdated", Label) = False Then
        Return XperiosLanguage.GetLanguageString("LinesUpdated", "Lines Updated")
      End If
      Return Label
    End Get
  End Property
'' Returns the Visiblity of this property.
  ''' <summary>
  ''' Gets the LinesUpdated Field's Visibility.
  ''' </summary>
  Public ReadOnly Property LinesUpdated_Visible As Boolean
    Get
      ' Any result other than the three handled cases falls through to False at the end.
      Select Case UserCodeCheckVisibility("LinesUpdated")
        Case CheckVisibilityEnum.Hidden : Return False
        Case CheckVisibilityEnum.Visible : Return True
        Case CheckVisibilityEnum.ConditionallyVisible
          If ViewMode = ViewModeEnum.Search Then
            ' LinesUpdated is 0 both when unset and when there is no model, so in Search mode a
            ' conditionally visible field is hidden in either case.
            If LinesUpdated = Nothing Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
'' Returns the ToolTip.
  ''' <summary>
  ''' Gets the LinesUpdated Field's ToolTip.
  ''' </summary>
  Public ReadOnly Property LinesUpdated_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("LinesUpdated")
      ' An empty user tooltip falls back to the fixed prompt.
      If ToolTip = "" Then ToolTip = "Enter LinesUpdated"
      Return ToolTip
    End Get
  End Property
  ''' <summary>
  ''' Gets the ViewModelCollections IUpdateableViewModel ParentUpdateableViewModel property.
  ''' </summary>
  Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
    Get
      If ParentCollection Is Nothing = True Then Return Nothing
      Return ParentCollection.ParentUpdateableViewModel
    End Get
  End Property
  ''' <summary>
  ''' Gets the IContainerViewModel from the Parent ViewModelCollection.
  ''' </summary>
  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      If ParentCollection Is Nothing = True Then Return Nothing
      Return ParentCollection.ParentContainerViewModel
    End Get
  End Property
  ' ****************************************************************************
  ''' <summary>
  ''' Initialises a new instance of the TuitionApplicant_UpdateRequestConnectionViewModel class.
  ''' </summary>
  ''' <param name="ParentCollection">The ParentCollection that owns this TuitionApplicant_UpdateRequestConnectionViewModel.</param>
  ''' <param name="Attach">Whether this ViewModel is added to the ParentCollection.</param>
  Public Sub New(ByVal ParentCollection As TuitionApplicant_UpdateRequestConnectionViewModelCollection, ByVal Attach As Boolean)
    ' In design mode no parent is stored and nothing is added to VmList, whatever Attach says, and
    ' Attached keeps its default. Otherwise Attach True adds the item to the parent's VmList here.
    If Bootstrapper.IsDesignMode = False Then
      ' Store a reference to the Parent Collection.
      ParentListCollection = ParentCollection
      ' Are we attached to the collection?.
      Me.Attached = Attach
      ' Attach this ViewModel to the Parent Collection?
      If Attach = True Then Me.ParentCollection.VmList.Add(Me)
    End If
    ' Assign the read-only and other properties.
    ItemTypeDsc = "TuitionApplicant_UpdateRequestConnections"
    ' Initialise the new ViewModel.
    InitialiseViewModel()
    ' Define any Extra Menu/Toolbar ViewModels.
    DefineMenuToolBar()
  End Sub
  ' ****************************************************************************
  ''' <summary>
  ''' Returns a new TuitionApplicant_UpdateRequestConnectionViewModel for DesignMode.
  ''' </summary>
  Public Shared ReadOnly Property TuitionApplicant_UpdateRequestConnectionViewModel_DesignMode As TuitionApplicant_UpdateRequestConnectionViewModel
    Get
      ' Create a new ViewModel with default Value.
      Dim NewTuitionApplicant_UpdateRequestConnectionViewModel = New TuitionApplicant_UpdateRequestConnectionViewModel(New TuitionApplicant_UpdateRequestConnectionViewModelCollection, True)
      ' The model keeps its defaults and is set through ItemModelBase. Outside design mode the
      ' item has already joined the new collection's VmList.
      Dim Model = New TuitionApplicant_UpdateRequestConnectionModel
      NewTuitionApplicant_UpdateRequestConnectionViewModel.ItemModelBase = Model
      Return NewTuitionApplicant_UpdateRequestConnectionViewModel
    End Get
  End Property
End Class
' ****************************************************************************
