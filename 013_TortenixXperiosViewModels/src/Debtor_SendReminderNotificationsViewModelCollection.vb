' Builds a list of debtor reminder-notification view models from a server call. GetItemsAsync
' fetches the model list through the debtor proxy and hands the reply to LoadListAsync.
' LoadListAsync clears the current list, then builds and initialises one view model for each
' returned model, raises a change notification and refreshes the list to its first record. The
' constructors set the parent links before InitialiseViewModel and DefineMenuToolBar run.
Option Strict On
Option Explicit On
Option Infer On
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.Models
Imports Tortenix.Xperios.Models

Public Class Debtor_SendReminderNotificationsViewModelCollection
  Inherits ListBaseViewModelCollection(Of Debtor_SendReminderNotificationsViewModel)

  Public Sub New()
    MyBase.New
  End Sub

  Public Sub New(ParentContainerViewModel As IContainerViewModel)
    MyBase.New()
    ' With only a container, no parent view models are kept and the list is not flagged as a
    ' dependency.
    ParentUpdateableViewModel = Nothing
    ParentViewModel = Nothing
    IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel
    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub

  Public Sub New(
      ParentUpdateableViewModel As IUpdateableViewModel,
      ParentContainerViewModel As IContainerViewModel,
      Optional ParentViewModel As IUpdateableViewModel = Nothing)
    MyBase.New()
    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    ' Without an explicit ParentViewModel, the updateable parent fills both roles, so New(p, c)
    ' leaves ParentViewModel set to p.
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentUpdateableViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.ParentContainerViewModel = ParentContainerViewModel
    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub

  Public Overloads Function Add(Debtor_SendReminderNotificationsModel As Debtor_SendReminderNotificationsModel) As Debtor_SendReminderNotificationsViewModel
    Return New Debtor_SendReminderNotificationsViewModel(Me, True) With {.ItemModel = Debtor_SendReminderNotificationsModel}
  End Function

  ''' <summary>
  ''' Returns the raw reply so callers can check Success or read the models after the list has been
  ''' loaded.
  ''' </summary>
  Public Overloads Async Function GetItemsAsync() As Task(Of ServerModelListReplyContext(Of Debtor_SendReminderNotificationsModel))
    Dim Response As ServerModelListReplyContext(Of Debtor_SendReminderNotificationsModel) = Await New Tortenix.Xperios.DataProxy.DebtorProxy(UseMaster, False).SendReminderNotificationsAsync()
    Await LoadListAsync(Response)
    Return Response
  End Function

  Private Overloads Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Debtor_SendReminderNotificationsModel)) As Task
    If ServerReply.Success Then
      ' The list is only cleared on success, so a failed reply leaves the earlier items in place.
      VmList.Clear()
      For Each ItemModel As Debtor_SendReminderNotificationsModel In ServerReply.ModelList
        ' Items are initialised one at a time, and each is awaited before the next is built.
        Await New Debtor_SendReminderNotificationsViewModel(Me, True) With {.ItemModel = ItemModel}.InitialiseDataloadAsync()
      Next
      RaisePropertyChanged("vmList")
    End If
    ' Runs whether or not the call succeeded, moving to the first record.
    RefreshCollectionList(SetCurrentRecordEnum.First)
  End Function

End Class
