' Loads the adverts for one contact, grouped by category, from the server and turns each returned
' model into a view model owned by this collection. GetItemsAsync asks AdvertProxy for the data,
' then LoadListAsync rebuilds the list and moves the current record back to the first item. Both
' parameterised constructors set the parent links first and then call InitialiseViewModel and
' DefineMenuToolBar, in that order.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy


Public Class Advert_SelectByContactCategoryViewModelCollection
  Inherits ListBaseViewModelCollection(Of Advert_SelectByContactCategoryViewModel)


  Sub New()

  End Sub


  Public Sub New(ParentContainerViewModel As IContainerViewModel)
    MyBase.ParentUpdateableViewModel = Nothing
    Me.ParentViewModel = Nothing
    MyBase.IsDependancyViewModel = False

    Me.ParentContainerViewModel = ParentContainerViewModel
    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub


  Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel,
                 ParentContainerViewModel As IContainerViewModel,
                 Optional ParentViewModel As IUpdateableViewModel = Nothing)
    Me.ParentUpdateableViewModel = ParentUpdateableViewModel

    ' If no separate parent view model is passed, the updateable parent is used for both roles.
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentUpdateableViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If

    Me.ParentContainerViewModel = ParentContainerViewModel
    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub


  Public Function Add(Advert_SelectByContactCategoryModel As Advert_SelectByContactCategoryModel) As Advert_SelectByContactCategoryViewModel

    Dim newViewModel As New Advert_SelectByContactCategoryViewModel(Me, True) With {.ItemModel = Advert_SelectByContactCategoryModel}

    Return newViewModel
  End Function


  Public Overrides Sub RefreshModifiedItem(ID As Guid)

  End Sub


  Public Async Function GetItemsAsync(ContactID As Guid) As Task(Of ServerModelListReplyContext(Of Models.Advert_SelectByContactCategoryModel))

    ' UseMaster is passed to the proxy as it stands. The reply is returned unchanged so the caller
    ' can check Success and read the models.
    Dim ServerReply = Await (New AdvertProxy(UseMaster, False)).SelectByContactCategoryAsync(ContactID)

    Await LoadListAsync(ServerReply)

    Return ServerReply
  End Function


  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Models.Advert_SelectByContactCategoryModel)) As Task
    ' On a failed reply the current items stay in place, because Clear runs only on success.
    If ServerReply.Success Then
      VmList.Clear()
      For Each advert_SelectByContactCategoryItem In ServerReply.ModelList
        ' Each item's data load is awaited before the next item is created, so items load one
        ' after another.
        Await New Advert_SelectByContactCategoryViewModel(Me, True) With {.ItemModel = advert_SelectByContactCategoryItem}.InitialiseDataloadAsync
      Next

      RaisePropertyChanged(NameOf(vmList))
    End If

    ' Runs whether or not the reply succeeded, so the current record always moves back to the
    ' first item.
    RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)

  End Function

End Class
