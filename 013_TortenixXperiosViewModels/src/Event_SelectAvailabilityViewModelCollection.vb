''' <summary>
''' Holds the availability view models for one event and loads them from the server. GetItemsAsync
''' asks the event proxy for the event's availability, passes the reply to LoadListAsync, and
''' returns that reply to the caller. Each constructor records the parent references first and only
''' then calls InitialiseViewModel and DefineMenuToolBar.
''' </summary>
Public Class Event_SelectAvailabilityViewModelCollection
  Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of Event_SelectAvailabilityViewModel)

#Region " CONSTRUCTORS & DE-CONSTRUCTORS "

  Public Sub New()
    MyBase.New
  End Sub

  ''' <summary>
  ''' Used when there is only a container parent: both updateable parents are cleared and the
  ''' collection is marked as not a dependency view model.
  ''' </summary>
  Public Sub New(ByVal ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel)
    MyBase.New
    Me.ParentUpdateableViewModel = Nothing
    Me.ParentViewModel = Nothing
    MyBase.IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel
    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub

  Public Sub New(ByVal ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel,
                 ByVal ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel,
                 Optional ByVal ParentViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel = Nothing)

    MyBase.New
    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    ' When the optional parent is omitted, the updateable parent is used as ParentViewModel too.
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentUpdateableViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.ParentContainerViewModel = ParentContainerViewModel
    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub

#End Region

#Region " VIEWMODEL PROPERTIES & METHODS "

  Public Overloads Function Add(ByVal Event_SelectAvailabilityModel As Tortenix.Xperios.Models.Event_SelectAvailabilityModel) As Event_SelectAvailabilityViewModel
    Dim vm As Event_SelectAvailabilityViewModel

    ' Each item is built with this collection as its owner, the same way LoadListAsync builds
    ' items.
    vm = New Event_SelectAvailabilityViewModel(Me, True)
    'Update the viewmodel model.
    vm.ItemModel = Event_SelectAvailabilityModel

    Return vm
  End Function


  Public Async Function GetItemsAsync(ByVal EventID As Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.Event_SelectAvailabilityModel))


    ' The proxy is created with this collection's UseMaster setting for each call.
    Dim ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.Event_SelectAvailabilityModel) = Await New Tortenix.Xperios.DataProxy.EventProxy(Me.UseMaster, False).SelectAvailabilityAsync(EventID)

    Await Me.LoadListAsync(ServerReply)

    Return ServerReply
  End Function


  Private Async Function LoadListAsync(ByVal ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.Event_SelectAvailabilityModel)) As Task
    ' A failed reply leaves the existing items in place, but the refresh below still runs.
    If ServerReply.Success Then

      VmList.Clear()
      For Each oModel In ServerReply.ModelList
        Await (New Event_SelectAvailabilityViewModel(Me, True) With {.ItemModel = oModel}).InitialiseDataloadAsync()
      Next

      RaisePropertyChanged("vmList")
    End If
    ' This runs whether or not the load succeeded, selecting the first record.
    Me.RefreshCollectionList(Tortenix.Xperios.Core.DataEnums.SetCurrentRecordEnum.FirstRecord)

  End Function

#End Region

End Class
