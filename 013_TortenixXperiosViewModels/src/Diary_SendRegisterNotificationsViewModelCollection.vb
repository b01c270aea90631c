' Fetches send-register notification models through the diary data proxy and wraps each one in an
' item view-model whose parent is this collection. Each constructor sets the parent links before
' calling InitialiseViewModel and then DefineMenuToolBar. GetItemsAsync passes the server reply to
' LoadListAsync and then returns the same reply, so callers can check whether the load succeeded.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Tortenix.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Core.ViewModels

Public Class Diary_SendRegisterNotificationsViewModelCollection
  Inherits ListBaseViewModelCollection(Of Diary_SendRegisterNotificationsViewModel)

#Region " Constructors "

  ''' <summary>
  ''' Creates an instance of the view-model.
  ''' </summary>
  Public Sub New()
  End Sub


  ''' <summary>
  ''' Used when there is no updateable parent: both parent fields are cleared and only the container
  ''' link is kept before initialisation.
  ''' </summary>
  Public Sub New(ParentContainerViewModel As IContainerViewModel)
    'By default this will be a list and so will only be the child part of a container view model

    Me.ParentUpdateableViewModel = Nothing
    Me.ParentViewModel = Nothing

    Me.IsDependancyViewModel = False

    Me.ParentContainerViewModel = ParentContainerViewModel

    InitialiseViewModel()
    DefineMenuToolBar()

  End Sub


  Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel,
                 ParentContainerViewModel As IContainerViewModel,
                 Optional ParentViewModel As IUpdateableViewModel = Nothing)

    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    ' When ParentViewModel is omitted, ParentViewModel and ParentUpdateableViewModel both point to
    ' the same updateable parent.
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

  ''' <summary>
  ''' Unlike LoadListAsync, this does not await InitialiseDataloadAsync on the new item view-model.
  ''' </summary>
  Public Function Add(Diary_SendRegisterNotificationsModel As Diary_SendRegisterNotificationsModel) As Diary_SendRegisterNotificationsViewModel

    Dim returnViewModel As Diary_SendRegisterNotificationsViewModel

    returnViewModel = New Diary_SendRegisterNotificationsViewModel(Me, True)
    returnViewModel.ItemModel = Diary_SendRegisterNotificationsModel

    Return returnViewModel

  End Function
  Public Async Function GetItemsAsync() As Task(Of ServerModelListReplyContext(Of Diary_SendRegisterNotificationsModel))

    Dim ServerReply As ServerModelListReplyContext(Of Diary_SendRegisterNotificationsModel)

    ServerReply = Await New DiaryProxy(UseMaster, False).SendRegisterNotificationsAsync()

    Await LoadListAsync(ServerReply)

    Return ServerReply

  End Function

  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Diary_SendRegisterNotificationsModel)) As Task

    If ServerReply.Success = True Then

      ' The existing list is cleared only on a successful reply, so a failed reply leaves the
      ' current items in place.
      VmList.Clear()

      For Each ItemModel As Diary_SendRegisterNotificationsModel In ServerReply.ModelList

        Dim ItemViewModel As Diary_SendRegisterNotificationsViewModel
        ItemViewModel = New Diary_SendRegisterNotificationsViewModel(Me, True)
        ItemViewModel.ItemModel = ItemModel

        ' Each item's data load is awaited before the next item is created, so items load one
        ' after another.
        Await ItemViewModel.InitialiseDataloadAsync()

      Next

      RaisePropertyChanged("vmList")

    End If

    ' The refresh runs whether or not the reply succeeded.
    RefreshCollectionList()

  End Function

End Class
