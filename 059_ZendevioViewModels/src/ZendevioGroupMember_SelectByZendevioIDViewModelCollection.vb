' Fetches the group-member rows for one Zendevio ID and wraps each returned model in an item view
' model held by this collection. GetItemsAsync gets the reply from the proxy and hands it to
' LoadListAsync. LoadListAsync replaces the list only on success, then refreshes the current
' record either way.
Imports Tortenix.Core


Imports Tortenix.Core.TextHandling
Imports Tortenix.Core.ViewModels


Public Class ZendevioGroupMember_SelectByZendevioIDViewModelCollection
  Inherits ListBaseViewModelCollection(Of ZendevioGroupMember_SelectByZendevioIDViewModel)

#Region " Constructors "
  Public Sub New()
    MyBase.New
  End Sub
  ''' <summary>
  ''' Used when only a container parent exists: both updateable and plain parents are cleared and
  ''' the collection is not marked as a dependency.
  ''' </summary>
  Public Sub New(ParentContainerViewModel As IContainerViewModel)
    MyBase.New
    ParentUpdateableViewModel = Nothing
    ParentViewModel = Nothing
    MyBase.IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel
    InitialiseViewModel()
  End Sub
  Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel,
                 ParentContainerViewModel As IContainerViewModel,
                 Optional ParentViewModel As IUpdateableViewModel = Nothing)

    MyBase.New
    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    ' An omitted ParentViewModel falls back to the updateable parent, so both references then hold
    ' the same object.
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentUpdateableViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.ParentContainerViewModel = ParentContainerViewModel
    InitialiseViewModel()

  End Sub

#End Region


#Region " Methods "
  Public Function Add(ZendevioGroupMember_SelectByZendevioIDModel As Models.ZendevioGroupMember_SelectByZendevioIDModel) As ZendevioGroupMember_SelectByZendevioIDViewModel

    ' Builds the item as LoadListAsync does, but without awaiting InitialiseDataloadAsync.
    Return New ZendevioGroupMember_SelectByZendevioIDViewModel(Me, True) With {.ItemModel = ZendevioGroupMember_SelectByZendevioIDModel}
  End Function
  Public Overrides Sub RefreshModifiedItem(ID As Guid)

  End Sub

#End Region
#Region " Data Access "
  Public Async Function GetItemsAsync(ZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of Models.ZendevioGroupMember_SelectByZendevioIDModel))
    Dim Reply = Await New DataProxy.ZendevioGroupMemberProxy(UseMaster) _
                      .SelectByZendevioIDAsync(ZendevioID)
    Await LoadListAsync(Reply)
    ' The reply is returned even when unsuccessful, so the caller can check Success.
    Return Reply
  End Function
  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Models.ZendevioGroupMember_SelectByZendevioIDModel)) As Task
    ' A failed reply leaves the existing items in place.
    If ServerReply.Success Then
      Me.VmList.Clear()

      For Each Item In ServerReply.ModelList
        Await New ZendevioGroupMember_SelectByZendevioIDViewModel(Me, True) With {.ItemModel = Item} _
                    .InitialiseDataloadAsync
      Next
      RaisePropertyChanged(NameOf(vmList))
    End If
    ' Runs whether or not the load succeeded.
    RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SetCurrentToFirst)
  End Function
#End Region

End Class
