' Holds the results of a search for existing contacts that match name, address, phone, title and
' email values. GetItemsAsync asks ContactProxy for the matches and passes the reply to
' LoadListAsync, which rebuilds VmList with one Contact_FindExistingContactsViewModel per returned
' model, each tied back to this collection. The two constructors that take parents record those
' parents, then call InitialiseViewModel before DefineMenuToolBar. The parameterless constructor
' does neither.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class Contact_FindExistingContactsViewModelCollection
  Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of Contact_FindExistingContactsViewModel)

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel)
    MyBase.New()

    ' This overload has no updateable parent, so both parent links are cleared and only the
    ' container is kept.
    ParentUpdateableViewModel = Nothing
    Me.ParentViewModel = Nothing

    ' Allows the user to complete the creator view and return to the calling viewModel (andRefresh)
    ' this implies the creator view was created from a list or grid display
    MyBase.IsDependancyViewModel = False
    MyBase.ParentContainerViewModel = ParentContainerViewModel
    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub

  Public Sub New(ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel, ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel, Optional ParentViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel = Nothing)
    MyBase.New()

    MyBase.ParentUpdateableViewModel = ParentUpdateableViewModel

    ' Allows the user to complete the creator view and return to the calling viewModel (andRefresh)
    ' this implies the creator view was created from a list or grid display
    If ParentViewModel Is Nothing Then
      MyBase.ParentViewModel = ParentUpdateableViewModel
    Else
      MyBase.ParentViewModel = ParentViewModel
    End If


    ' The container is assigned before initialisation, so InitialiseViewModel and
    ' DefineMenuToolBar can use it.
    MyBase.ParentContainerViewModel = ParentContainerViewModel
    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub

#Region "Support Methods"
  ''' <summary>
  ''' Wraps a single model the same way LoadListAsync wraps each server result.
  ''' </summary>
  Public Overloads Function Add(Contact_FindExistingContactsModel As Contact_FindExistingContactsModel) As Contact_FindExistingContactsViewModel
    Return New Contact_FindExistingContactsViewModel(Me, True) With {
      .ItemModel = Contact_FindExistingContactsModel
    }
  End Function

#End Region

#Region "Model Server Calls"

  Public Async Function GetItemsAsync(FirstName As String, LastName As String, AddressLine1 As String, LandLine1 As String, Mobile1 As String, Title As String, Email As String) As Task(Of ServerModelListReplyContext(Of Contact_FindExistingContactsModel))
    Dim ServerReply = Await New ContactProxy(MyBase.UseMaster, False).FindExistingContactsAsync(FirstName, LastName, AddressLine1, LandLine1, Mobile1, Title, Email)
    ' The list is fully reloaded before the reply is returned, and the caller still gets the raw
    ' reply to check Success.
    Await LoadListAsync(ServerReply)

    Return ServerReply
  End Function
#End Region

#Region "Collection Methods"

  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Contact_FindExistingContactsModel)) As Task

    ' On a failed reply, the current items are kept rather than cleared, but RefreshCollectionList
    ' still runs below.
    If ServerReply.Success Then
      Me.VmList.Clear()

      For Each Contact_FindExistingContactsModel In ServerReply.ModelList
        Dim NewContact_FindExistingContactsViewModel As Contact_FindExistingContactsViewModel
        NewContact_FindExistingContactsViewModel = New Contact_FindExistingContactsViewModel(Me, True) With {
          .ItemModel = Contact_FindExistingContactsModel
        }

        ' Each item's data load is awaited in turn, so loading finishes only after every item has
        ' loaded.
        Dim reply = Await NewContact_FindExistingContactsViewModel.InitialiseDataloadAsync
      Next

      MyBase.RaisePropertyChanged("vmList")

    End If

    RefreshCollectionList(SetCurrentRecordEnum.None)
  End Function

#End Region

End Class
