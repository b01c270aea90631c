Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' VisionAssignment_Select_VisionAssignmentByIdViewModelCollection class
''' </summary>
Public Class VisionAssignment_Select_VisionAssignmentByIdViewModelCollection
  Inherits ListBaseViewModelCollection(Of VisionAssignment_Select_VisionAssignmentByIdViewModel)
  ' ****************************************************************************
  ' Class constructor.
  ''' <summary>
  ''' Initialises a new intsance of the VisionAssignment_Select_VisionAssignmentByIdViewModelCollection class.
  ''' </summary>
  Public Sub New()
  End Sub
  ' ****************************************************************************
  ' ViewModel constructor.
  ''' <summary>
  ''' Initialises a new intsance of the VisionAssignment_Select_VisionAssignmentByIdViewModelCollection class using parent ViewModels.
  ''' </summary>
  ''' <param name="ParentContainerViewModel">Optional ContainerViewModel that is the container for this VisionAssignment_Select_VisionAssignmentByIdViewModelCollection ViewModelCollection.</param>
  Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
    ' Standalone collection: parent links are cleared and the container is kept. Links are set
    ' before InitialiseViewModel and DefineMenuToolBar run, so those calls see the final values.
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
  ''' Initialises a new intsance of the VisionAssignment_Select_VisionAssignmentByIdViewModelCollection class using parent ViewModels.
  ''' </summary>
  ''' <param name="ParentUpdateableViewModel">Updateable Parent ViewModel that loads the models for this ViewModelCollection.</param>
  ''' <param name="ParentContainerViewModel">Optional ContainerViewModel that is the container for this VisionAssignment_Select_VisionAssignmentByIdViewModelCollection ViewModelCollection.</param>
  ''' <param name="ParentViewModel">Optional Parent ViewModel that loads the models for this ViewModelCollection.</param>
  Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
    ' Parent and container links are assigned before initialisation, as in the other constructor.
    MyBase.New() 'Initialise the BaseViewModel.
    ' Set the ParentUpdateableViewModel.
    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    ' Set the ParentViewModel, defaulting to the ParentUpdateableViewModel.
    If ParentViewModel Is Nothing = True Then
      ' An omitted ParentViewModel falls back to the updateable parent.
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
  ''' Adds a new VisionAssignment_Select_VisionAssignmentByIdViewModel based on a VisionAssignment_Select_VisionAssignmentByIdModel into the Collection.
  ''' </summary>
  ''' <param name="VisionAssignment_Select_VisionAssignmentByIdModel">The VisionAssignment_Select_VisionAssignmentByIdModel to add.</param>
  Public Function Add(ByVal VisionAssignment_Select_VisionAssignmentByIdModel As VisionAssignment_Select_VisionAssignmentByIdModel) As VisionAssignment_Select_VisionAssignmentByIdViewModel
    ' The constructor adds the item to VmList because Attach is True, and ItemModel is set
    ' afterwards. No InitialiseDataloadAsync call and no list change are raised here, unlike
    ' LoadListAsync.
    Dim NewVisionAssignment_Select_VisionAssignmentByIdViewModel = New VisionAssignment_Select_VisionAssignmentByIdViewModel(Me, True) With {.ItemModel = VisionAssignment_Select_VisionAssignmentByIdModel}
    Return NewVisionAssignment_Select_VisionAssignmentByIdViewModel
  End Function
  ' ****************************************************************************
  ''' <summary>
  ''' Asynchronously gets all VisionAssignment_Select_VisionAssignmentByIdModel Models into the VisionAssignment_Select_VisionAssignmentByIdViewModelCollection.
  ''' </summary>
  Public Async Function GetItemsAsync(VisionAssignment As Guid) As Task(Of ServerModelListReplyContext(Of VisionAssignment_Select_VisionAssignmentByIdModel))
    ' ****************************************************************************
    ' Important note: None async version of GetItems not available in Xperios Web API.
    ' *****************************************************************************
    Dim ServerReply As ServerModelListReplyContext(Of VisionAssignment_Select_VisionAssignmentByIdModel)
    ' A new proxy is built on each call, using UseMaster as it stands then. The reply is a list
    ' even though it is looked up by one id, so zero or several items may load.
    ServerReply = Await New VisionAssignmentProxy(UseMaster, False).Select_VisionAssignmentByIdAsync(VisionAssignment)
    ' Load the list of models into the ViewModels Model List.
    Await LoadListAsync(ServerReply)
    ' return the Server Reply
    Return ServerReply
  End Function
  ' ****************************************************************************
  ''' <summary>
  ''' Waits for all VisionAssignment_Select_VisionAssignmentByIdModel Model into the VisionAssignment_Select_VisionAssignmentByIdViewModelCollection.
  ''' </summary>
  ''' <param name="ServerReply">Server return from GetItems.</param>
  Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of VisionAssignment_Select_VisionAssignmentByIdModel)) As Task
    ' Are we successful?
    If ServerReply.Success = True Then
      ' Clear the existing ViewModel list.
      VmList.Clear()
      ' Load the ModelsList into the collection.
      For Each Model In ServerReply.ModelList
        ' Create a new VisionAssignment_Select_VisionAssignmentByIdViewModel and attach this model to it.
        Await (New VisionAssignment_Select_VisionAssignmentByIdViewModel(Me, True) With {.ItemModel = Model}).InitialiseDataloadAsync()
      Next
      ' Raised once after all items are added. A failed reply leaves the old items in place, but
      ' RefreshCollectionList is still called with FirstRecord.
      RaisePropertyChanged("vmList")
    End If
    ' Refresh the Model list.
    RefreshCollectionList(SetCurrentRecordEnum.FirstRecord)
  End Function
End Class
' ****************************************************************************
