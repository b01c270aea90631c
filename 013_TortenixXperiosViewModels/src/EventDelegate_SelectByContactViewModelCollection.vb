' Fetches event delegate rows for a signed-in contact and debtor and holds them as item view
' models for a list view. The constructors set the parent links before calling InitialiseViewModel
' and DefineMenuToolBar. GetItemsAsync asks EventDelegateProxy for the rows and passes the reply
' to LoadListAsync, which rebuilds the list and selects its first record.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class EventDelegate_SelectByContactViewModelCollection
  Inherits ListBaseViewModelCollection(Of EventDelegate_SelectByContactViewModel)
  Public Sub New()
    'This constructor is required for ReflectionIT DataGrid to function without a ReflectonIT.Scope tag in XAML
  End Sub
  ''' <summary>
  ''' Used when there is no updateable parent, so both parent links stay Nothing and the collection
  ''' is marked as not a dependency.
  ''' </summary>
  Public Sub New(ParentContainerViewModel As IContainerViewModel)
    Me.ParentUpdateableViewModel = Nothing
    Me.ParentViewModel = Nothing
    Me.IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel
    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub
  Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    ' When the optional parent is omitted, the updateable parent also serves as ParentViewModel.
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentUpdateableViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.ParentContainerViewModel = ParentContainerViewModel
    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub
  Public Function Add(EventDelegate_SelectByContactModel As EventDelegate_SelectByContactModel) As EventDelegate_SelectByContactViewModel
    Return New EventDelegate_SelectByContactViewModel(Me, True) With {.ItemModel = EventDelegate_SelectByContactModel}
  End Function
  ''' <summary>
  ''' Shadows hides the base GetItemsAsync. The reply is returned so the caller can check Success or
  ''' read the models itself.
  ''' </summary>
  Public Shadows Async Function GetItemsAsync(SignedInContactID As Guid, Debtor As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegate_SelectByContactModel))
    Dim Reply As ServerModelListReplyContext(Of EventDelegate_SelectByContactModel) = Await (New EventDelegateProxy(Me.UseMaster, False)).SelectByContactAsync(SignedInContactID, Debtor)
    Await Me.LoadListAsync(Reply)
    Return Reply
  End Function
  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of EventDelegate_SelectByContactModel)) As Task
    ' On a failed reply the current items are kept rather than cleared.
    If ServerReply.Success Then
      VmList.Clear()
      For Each EventDelegate_SelectByContactModel As EventDelegate_SelectByContactModel In ServerReply.ModelList
        Await (New EventDelegate_SelectByContactViewModel(Me, True) With {.ItemModel = EventDelegate_SelectByContactModel}).InitialiseDataloadAsync()
      Next
      Me.RaisePropertyChanged("vmList")
    End If
    ' Runs even after a failed reply, so the current record is reset to the first item either way.
    Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
  End Function
End Class
