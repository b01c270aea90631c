' Fetches notification records through ReportPupilProxy.SendNotificationsAsync and wraps each one
' in an item view model in VmList. GetItemsAsync fetches the reply, hands it to LoadListAsync and
' then returns the same reply, so callers can check Success themselves. Add wraps a single model
' and attaches it without running the item's data load.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class ReportPupil_SendNotificationsViewModelCollection
  Inherits ListBaseViewModelCollection(Of ReportPupil_SendNotificationsViewModel)

  ''' <summary>
  ''' ReportPupil_SendNotificationsViewModelCollection Constructor
  ''' </summary>
  Public Sub New()
  End Sub

  ''' <summary>
  ''' ReportPupil_SendNotificationsViewModelCollection Constructor
  ''' </summary>
  ''' <param name="ParentContainerViewModel">ParentContainerViewModel (IContainerViewModel)</param>
  Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
    MyBase.new()

    Me.ParentUpdateableViewModel = Nothing
    Me.ParentViewModel = Nothing
    ' With only a container given, both parent links are cleared and the collection is marked as
    ' not a dependency.
    Me.IsDependancyViewModel = False

    Me.ParentContainerViewModel = ParentContainerViewModel

    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub

  ''' <summary>
  ''' ReportPupil_SendNotificationsViewModelCollection Constructor
  ''' </summary>
  ''' <param name="ParentUpdateableViewModel">ParentUpdateableViewModel (IUpdateableViewModel)</param>
  ''' <param name="ParentContainerViewModel">ParentContainerViewModel (IContainerViewModel)</param>
  ''' <param name="ParentViewModel">ParentViewModel (IUpdateableViewModel)</param>
  Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel,
                 ByVal ParentContainerViewModel As IContainerViewModel,
                 Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
    MyBase.new()

    Me.ParentUpdateableViewModel = ParentUpdateableViewModel

    ' When no separate parent is passed, the updateable parent is used for both links.
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentUpdateableViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If

    Me.ParentContainerViewModel = ParentContainerViewModel

    InitialiseViewModel()
    DefineMenuToolBar()

  End Sub

  ''' <summary>
  ''' Add
  ''' </summary>
  ''' <param name="ReportPupil_SendNotificationsModel">ReportPupil_SendNotificationsModel</param>
  ''' <returns>ReportPupil_SendNotificationsViewModel</returns>
  Public Function Add(ByVal ReportPupil_SendNotificationsModel As ReportPupil_SendNotificationsModel) As ReportPupil_SendNotificationsViewModel

    ' The item's constructor attaches it to VmList and ItemModel is set afterward; unlike the load
    ' path, InitialiseDataloadAsync is not awaited here.
    Return New ReportPupil_SendNotificationsViewModel(Me, True) With {.ItemModel = ReportPupil_SendNotificationsModel}

  End Function

#Region "GetItemsAsync"

  ''' <summary>
  ''' GetItemsAsync
  ''' </summary>
  ''' <returns>Task(Of ServerModelListReplyContext(Of ReportPupil_SendNotificationsModel))</returns>
  Public Async Function GetItemsAsync() As Task(Of ServerModelListReplyContext(Of ReportPupil_SendNotificationsModel))

    Dim ServerReply = Await New ReportPupilProxy(Me.UseMaster, False).SendNotificationsAsync
    ' The list is rebuilt before the reply is returned, so callers see VmList already updated on
    ' success.
    Await LoadListAsync(ServerReply)
    Return ServerReply

  End Function

  ''' <summary>
  ''' LoadListAsync
  ''' </summary>
  ''' <returns>Task</returns>
  Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ReportPupil_SendNotificationsModel)) As Task

    ' On failure the existing items stay as they were and no list notice is raised.
    If ServerReply.Success Then

      VmList.Clear()

      For Each Model In ServerReply.ModelList
        ' Each item attaches itself to VmList through its constructor, and each data load finishes
        ' before the next item is built.
        Await New ReportPupil_SendNotificationsViewModel(Me, True) With {.ItemModel = Model}.InitialiseDataloadAsync
      Next

      RaisePropertyChanged("vmList")
    End If
    ' Runs whether or not the fetch succeeded, so the first record is reselected even when the old
    ' list was kept.
    RefreshCollectionList(SetCurrentRecordEnum.First)
  End Function

#End Region

End Class
