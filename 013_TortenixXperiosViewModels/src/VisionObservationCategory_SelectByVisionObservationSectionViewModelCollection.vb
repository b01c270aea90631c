Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.Services
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class VisionObservationCategory_SelectByVisionObservationSectionViewModelCollection
	Inherits ListBaseViewModelCollection(Of VisionObservationCategory_SelectByVisionObservationSectionViewModel)

#Region " Constructors "

  '''****************************************************************************************************************************
  ''' <summary>
  '''   New client constructor
  ''' </summary>
  Public Sub New()

    MyBase.New

  End Sub

  '''****************************************************************************************************************************
  ''' <summary>
  '''   Collection container view model constructor
  ''' </summary>
  Public Sub New(ParentContainerViewModel As IContainerViewModel)
    MyBase.New

    ' Note: The parent viewmodel is a container View Model so we do
    '       not expect to have a parent UpdateableViewModel.
    Me.ParentUpdateableViewModel = Nothing
    Me.ParentViewModel = Nothing

    MyBase.IsDependancyViewModel = False

    Me.ParentContainerViewModel = ParentContainerViewModel

    ' Initialise the view model
    Me.InitialiseViewModel()

    ' Define the View Model's Menu ToolBar.
    Me.DefineMenuToolBar()
  End Sub

  '''****************************************************************************************************************************
  ''' <summary>
  '''   Dependant collection View Model constructor
  ''' </summary>
  Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel,
                 ParentContainerViewModel As IContainerViewModel,
                 Optional ParentViewModel As IUpdateableViewModel = Nothing)

    Me.ParentUpdateableViewModel = ParentUpdateableViewModel

    ' When no separate parent is given, the updateable parent also serves as the parent view
    ' model.
    If (ParentViewModel Is Nothing) Then
      Me.ParentViewModel = ParentUpdateableViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If

    ' Then Setup the Parent ContainerView Model
    Me.ParentContainerViewModel = ParentContainerViewModel

    ' Initialise the View Model
    Me.InitialiseViewModel()

    ' Define the Menu Toolbar
    Me.DefineMenuToolBar()

  End Sub

#End Region

#Region " Methods "

  Public Function Add(VisionObservationCategory_SelectByVisionObservationSectionModel As VisionObservationCategory_SelectByVisionObservationSectionModel) _
                                                                     As VisionObservationCategory_SelectByVisionObservationSectionViewModel

    ' The item is created with this collection as its parent, and its model is set after
    ' construction.
    Dim NewVmItem = New VisionObservationCategory_SelectByVisionObservationSectionViewModel(Me, True)

    NewVmItem.ItemModel = VisionObservationCategory_SelectByVisionObservationSectionModel

    Return NewVmItem

  End Function

  ''' <summary>
  ''' The reply is returned so the caller can check Success. The list has already been reloaded by
  ''' the time it returns.
  ''' </summary>
  Public Async Function GetItemsAsync(VisionObservationSection As Guid, VisionObservationSectionResponse As Guid) As Task(Of ServerModelListReplyContext(Of VisionObservationCategory_SelectByVisionObservationSectionModel))

    Dim ServerReply As ServerModelListReplyContext(Of VisionObservationCategory_SelectByVisionObservationSectionModel) =
        Await New VisionObservationCategoryProxy(Me.UseMaster, False).SelectByVisionObservationSectionAsync(VisionObservationSection,
                                                                                                             VisionObservationSectionResponse)

    Await LoadListAsync(ServerReply)

    ' return server reply
    Return ServerReply

  End Function

  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of VisionObservationCategory_SelectByVisionObservationSectionModel)) As Task

    ' Only a successful reply clears the list, so a failed call never leaves the screen empty.
    If (ServerReply.Success) Then

      ' Clear Existing Record List if successful
      Me.VmList.Clear()

      ' Load new Record List
      For Each Item In ServerReply.ModelList
        Dim VmItem As VisionObservationCategory_SelectByVisionObservationSectionViewModel =
            Me.Add(Item)
        ' Each item finishes loading its own data before the next is added, so the property change
        ' below is raised only after every item has loaded.
        Await VmItem.InitialiseDataloadAsync
      Next

      ' Tell the UI that the VmCollection has been reloaded
      Me.RaisePropertyChanged(NameOf(vmList))
    End If

    ' Runs even when the request fails, so on failure the existing list stays and its first record
    ' is selected again.
    Me.RefreshCollectionList(SetCurrentRecordEnum.InitialRecord)

  End Function

#End Region

End Class
