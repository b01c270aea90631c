' Loads the delegates of one event into a list of view models. GetItemsAsync asks the delegate
' proxy for the rows of an event ID, then LoadListAsync rebuilds the list, creating and
' data-loading one view model per returned model, and signals the change. The constructors set the
' parent links before calling InitialiseViewModel. A failed reply leaves the list as it was, but
' the collection refresh still runs.
Option Strict On
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class EventDelegate_SelectByEventViewModelCollection : Inherits ListBaseViewModelCollection(Of EventDelegate_SelectByEventViewModel)

#Region "Constructors"
  Public Sub New()
  End Sub

  Public Sub New(ParentContainerViewModel As IContainerViewModel)
    Me.ParentUpdateableViewModel = Nothing
    Me.ParentViewModel = Nothing
    Me.IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel

    Call Me.InitialiseViewModel()
  End Sub

  ''' <summary>
  ''' When ParentViewModel is omitted, the updateable parent is also used as ParentViewModel.
  ''' </summary>
  Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentUpdateableViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If

    Me.ParentContainerViewModel = ParentContainerViewModel

    Call Me.InitialiseViewModel
  End Sub
#End Region

#Region "Type Level Accessors"
#End Region

#Region "Shared Functions"
  Public Function Add(EventDelegate_SelectByEventModel As EventDelegate_SelectByEventModel) As EventDelegate_SelectByEventViewModel
    ' Wraps a single model without loading its data or touching the existing list.
    Return New EventDelegate_SelectByEventViewModel(Me, True) With {.ItemModel = EventDelegate_SelectByEventModel}
  End Function

#End Region

#Region "Public Functions"
  ''' <summary>
  ''' The reply is returned as received so callers can check Success, since a failed call leaves the
  ''' list unchanged.
  ''' </summary>
  Public Async Function GetItemsAsync(ByVal EventID As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegate_SelectByEventModel))
    Dim ServerReply As ServerModelListReplyContext(Of EventDelegate_SelectByEventModel)

    ServerReply = Await (New EventDelegateProxy(Me.UseMaster, False)).SelectByEventAsync(EventID)

    Await Me.LoadListAsync(ServerReply)

    Return ServerReply
  End Function

#End Region

#Region "Private Functions"
  Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of EventDelegate_SelectByEventModel)) As Task
    If ServerReply.Success Then
      ' The list is cleared only on success, so stale items survive a failed request.
      Call Me.VmList.Clear()

      For Each EventDelegate_SelectByEventModel In ServerReply.ModelList
        Dim EventViewModel As EventDelegate_SelectByEventViewModel = New EventDelegate_SelectByEventViewModel(Me, True) With {.ItemModel = EventDelegate_SelectByEventModel}
        ' Each item's load is awaited in turn, so items load one after another rather than
        ' concurrently.
        Await EventViewModel.InitialiseDataloadAsync
      Next

      ' Raised once after the loop rather than once per item.
      Call Me.RaisePropertyChanged("vmList")
    End If

    ' Runs whether or not the request succeeded, passing DoNothing as the current-record setting.
    Call Me.RefreshCollectionList(SetCurrentRecordEnum.DoNothing)
  End Function

#End Region

End Class
