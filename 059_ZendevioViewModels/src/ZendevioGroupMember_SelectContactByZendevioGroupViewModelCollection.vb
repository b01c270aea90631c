' Loads the contacts of one group from the server through the group member proxy and holds each
' returned model wrapped in a list view model. GetItemsAsync fetches the reply and passes it to
' LoadListAsync. LoadListAsync rebuilds the items only when the reply succeeded, then refreshes
' the collection list at the first record in either case. Callers get the raw reply back, so they
' can check for failure themselves.
Option Explicit On
Option Strict On
Option Infer Off

Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Zendevio.DataProxy
Imports Zendevio.Models

Public Class ZendevioGroupMember_SelectContactByZendevioGroupViewModelCollection
  Inherits ListBaseViewModelCollection(Of ZendevioGroupMember_SelectContactByZendevioGroupViewModel)

#Region " Base Constructors "

  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Leaves both parent view models unset, so this collection has no updateable parent.
  ''' InitialiseViewModel runs last, after the container is assigned.
  ''' </summary>
  Public Sub New(ParentContainerViewModel As IContainerViewModel)
    'Default Constructor for Non-Data Entry Viewmodels.
    MyBase.New
    ParentUpdateableViewModel = Nothing
    ParentViewModel = Nothing
    IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel
    InitialiseViewModel()
  End Sub

  'Data Entry New Constructor that fully initialises a dataentry viewmodel.
  Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
    MyBase.New()

    'Variable Definitions
    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    ' When no separate parent is passed, the updateable parent doubles as the parent view model.
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentUpdateableViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If

    Me.ParentContainerViewModel = ParentContainerViewModel

    InitialiseViewModel()
  End Sub

#End Region

#Region " Overridable Business Logic Methods "

  '*************************************

  'Base Factory Methods
  Public Overloads Function Add(ZendevioGroupMember_SelectContactByZendevioGroupModel As ZendevioGroupMember_SelectContactByZendevioGroupModel) As ZendevioGroupMember_SelectContactByZendevioGroupViewModel
    'If we use this then it will not update the Master collection
    Return New ZendevioGroupMember_SelectContactByZendevioGroupViewModel _
                                                             (Me, True) With {.ItemModel = ZendevioGroupMember_SelectContactByZendevioGroupModel}
  End Function

  '*************************************

  Public Overrides Sub RefreshModifiedItem(ID As Guid)

  End Sub

  '*************************************

  Public Async Function GetItemsAsync(ZendevioGroup As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioGroupMember_SelectContactByZendevioGroupModel))

    Dim ServerReply As ServerModelListReplyContext(Of ZendevioGroupMember_SelectContactByZendevioGroupModel)

    ' UseMaster is handed to the proxy. The reply is loaded before it is returned, so the list
    ' already reflects it when the caller receives it.
    ServerReply = Await New ZendevioGroupMemberProxy(UseMaster).SelectContactByZendevioGroupAsync(ZendevioGroup)
    Await LoadListAsync(ServerReply)

    Return ServerReply

  End Function

#End Region

#Region " List Loading "

  '*************************************

  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ZendevioGroupMember_SelectContactByZendevioGroupModel)) As Task

    ' On a failed reply the existing items are kept unchanged, yet the refresh below still runs.
    If ServerReply.Success = True Then

      'Clear the Items
      VmList.Clear()

      For Each ItemModel As ZendevioGroupMember_SelectContactByZendevioGroupModel In ServerReply.ModelList
        ' Each view model is created with this collection as owner and awaited one at a time, so
        ' items initialise in the order of ModelList.
        Await (New ZendevioGroupMember_SelectContactByZendevioGroupViewModel(Me, True) With {.ItemModel = ItemModel}).InitialiseDataloadAsync()
      Next

      RaisePropertyChanged("vmList")

    End If

    'Ensure the Coll List is refreshed
    RefreshCollectionList(SetCurrentRecordEnum.First)

  End Function

#End Region

End Class
