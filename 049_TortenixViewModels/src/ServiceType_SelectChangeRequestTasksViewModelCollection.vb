' Holds a list of change-request-task view models for a service type, filled from the server.
' GetItems asks ServiceTypeProxy for the given user's records, hands the reply to LoadList, and
' returns that same reply so callers can check Success themselves. On a successful reply, LoadList
' clears vmList, builds a view model for each returned model with this collection as its owner,
' and raises change notifications for vmList and vmFilteredList. The constructors record the
' parent record card, parent view model and container that the base list class works with.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Public Class ServiceType_SelectChangeRequestTasksViewModelCollection
  Inherits ListBaseViewModelCollection(Of ServiceType_SelectChangeRequestTasksViewModel)
  Public Sub New()
    MyBase.New()
  End Sub
  ''' <summary>
  ''' Used when there is no owning record card: both parent links are set to Nothing and
  ''' IsDependancyViewModel is False.
  ''' </summary>
  Public Sub New(ByVal ParentContainerViewModel As Core.ViewModels.IContainerViewModel)

    Me.ParentRecordCardViewModel = Nothing
    ParentViewModel = Nothing
    IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel
  End Sub
  Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As Core.ViewModels.IContainerViewModel, Optional ByVal ParentViewModel As ICommonViewModel = Nothing)
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    ' When no separate parent view model is passed, the record card also serves as the parent, so
    ' ParentViewModel is Nothing only if the record card is.
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.ParentContainerViewModel = ParentContainerViewModel
  End Sub

#Region "List Methods"
  Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of ServiceType_SelectChangeRequestTasksModel))
    If ServerReply.Success = True Then
      vmList.Clear()
      For Each ServiceType_SelectChangeRequestTasksModel As ServiceType_SelectChangeRequestTasksModel In ServerReply.ModelList
        Dim ServiceType_SelectChangeRequestTasksViewModel As New ServiceType_SelectChangeRequestTasksViewModel(Me, True) With {.ItemModel = ServiceType_SelectChangeRequestTasksModel}
      Next
      RaisePropertyChanged("vmList")
      RaisePropertyChanged("vmFilteredList")
    End If
    ' This check runs even after a failed reply, so the selection is reset whenever vmList already
    ' holds items.
    If vmList.Count > 0 Then
      SetSelected(-1, True)
    End If
  End Sub
  Public Function Add(ByVal ServiceType_SelectChangeRequestTasksModel As ServiceType_SelectChangeRequestTasksModel) As ServiceType_SelectChangeRequestTasksViewModel
    Dim ServiceType_SelectChangeRequestTasksViewModel As New ServiceType_SelectChangeRequestTasksViewModel(Me, True) With {.ItemModel = ServiceType_SelectChangeRequestTasksModel}

    Return ServiceType_SelectChangeRequestTasksViewModel
  End Function
  Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
  End Sub
#End Region

  Public Shared ReadOnly Property ServiceType_SelectChangeRequestTasksViewModelCollection_DesignMode As ServiceType_SelectChangeRequestTasksViewModelCollection
    Get
      ' Passing Nothing resolves to the one-argument constructor, leaving every parent link
      ' Nothing.
      Dim ServiceType_SelectChangeRequestTasksViewModelCollection As New ServiceType_SelectChangeRequestTasksViewModelCollection(Nothing)
      ServiceType_SelectChangeRequestTasksViewModelCollection.vmList.Add(ServiceType_SelectChangeRequestTasksViewModel.ServiceType_SelectChangeRequestTasksViewModel_DesignMode)

      Return ServiceType_SelectChangeRequestTasksViewModelCollection
    End Get
  End Property

#Region "Business Logic"
  Public Async Function GetItems(ByVal UserID As Guid) As Task(Of ServerModelListReplyContext(Of ServiceType_SelectChangeRequestTasksModel))
    Dim ServiceTypeProxy As New ServiceTypeProxy
    Dim ServerReply = Await ServiceTypeProxy.SelectChangeRequestTasksAsync(UserID, False)
    LoadList(ServerReply)
    Return ServerReply
  End Function
  ''' <summary>
  ''' There are no lookups to load, so this always reports success.
  ''' </summary>
  Public Overrides Async Function LoadLookups() As Task(Of Boolean)

    Return Await Task.FromResult(True)
  End Function
#End Region


End Class
