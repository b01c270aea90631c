' Loads the activities linked to one contact from the server and keeps a view model for each
' returned item. GetItemsAsync fetches the reply through ActivityProxy and hands it to
' LoadListAsync, which rebuilds the list and then refreshes the current record. The constructors
' set the parent references before InitialiseViewModel and DefineMenuToolBar run.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels


Public Class Activity_SelectActivityByContactViewModelCollection
  Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of Activity_SelectActivityByContactViewModel)

#Region "Constructors"
  Public Sub New()


  End Sub

  Public Sub New(ParentContainerViewModel As IContainerViewModel)

    ' A container-only collection has no updateable parent and is not marked as a dependency.
    Me.ParentUpdateableViewModel = Nothing
    Me.ParentViewModel = Nothing


    Me.IsDependancyViewModel = False

    Me.ParentContainerViewModel = ParentContainerViewModel

    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub

  Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)

    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    ' If no separate ParentViewModel is given, both parent references point to the same updateable
    ' view model.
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


#Region "View Model Management"
  Public Overloads Function Add(Activity_SelectActivityByContactModel As Activity_SelectActivityByContactModel) As Activity_SelectActivityByContactViewModel

    Dim BaseViewModel As New Activity_SelectActivityByContactViewModel(Me, True) With {.ItemModel = Activity_SelectActivityByContactModel}
    Return BaseViewModel

  End Function

#End Region

#Region "Set up List of Details"
  Public Overrides Sub RefreshModifiedItem(ID As Guid)
  End Sub
#End Region

#Region "Load Data Proxies"

  Public Overloads Async Function GetItemsAsync(ContactID As Guid) As Task(Of ServerModelListReplyContext(Of Activity_SelectActivityByContactModel))

    Dim serverReply = Await New ActivityProxy(Me.UseMaster, False).SelectActivityByContactAsync(ContactID)

    ' The reply is returned after loading, so the caller can still check Success or read the raw
    ' model list.
    Await LoadListAsync(serverReply)

    Return serverReply

  End Function

  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Activity_SelectActivityByContactModel)) As Task

    ' When the reply fails, the existing VmList is left unchanged.
    If ServerReply.Success Then
      Me.VmList.Clear()

      For Each activityModel As Activity_SelectActivityByContactModel In ServerReply.ModelList

        Dim activityViewModel As New Activity_SelectActivityByContactViewModel(Me, True) With {.ItemModel = activityModel}
        ' Each item's data load is awaited in turn before the next model is processed.
        Await activityViewModel.InitialiseDataloadAsync()

      Next

      RaisePropertyChanged("vmList")
    End If

    ' This runs whether or not the load succeeded, moving the selection to the first record of
    ' whatever list is held.
    RefreshCollectionList(SetCurrentRecordEnum.First)

  End Function


#End Region

End Class
