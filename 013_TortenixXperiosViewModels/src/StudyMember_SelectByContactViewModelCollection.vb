' Loads the study-member records tied to a signed-in contact and wraps each one in a view model
' for a list. GetItemsAsync calls the proxy, then hands the reply to LoadListAsync. On a
' successful reply, LoadListAsync clears VmList and builds and initialises one view model per
' model. The collection is then refreshed with the first record made current.
Option Explicit On
Option Strict On
Option Infer Off

Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ServerModels
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Imports System.Collections.ObjectModel

Public Class StudyMember_SelectByContactViewModelCollection
  Inherits ListBaseViewModelCollection(Of StudyMember_SelectByContactViewModel)

#Region " Constructor(s)"

  Public Sub New()

  End Sub

  ''' <summary>
  ''' Clears both parent links and the dependency flag before initialising, so initialisation and
  ''' toolbar setup run with only a container parent.
  ''' </summary>
  Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)

    ParentUpdateableViewModel = Nothing
    ParentViewModel = Nothing

    IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel
    InitialiseViewModel()
    DefineMenuToolBar()

  End Sub
  Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel,
                 ByVal ParentContainerViewModel As IContainerViewModel,
                Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)

    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    ' If no separate parent is supplied, the updateable parent also serves as ParentViewModel.
    If ParentViewModel Is Nothing Then Me.ParentViewModel = ParentUpdateableViewModel Else Me.ParentViewModel = ParentViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel

    InitialiseViewModel()
    DefineMenuToolBar()

  End Sub

#End Region

#Region " Public Functions "
  Public Function Add(StudyMember_SelectByContactModel As StudyMember_SelectByContactModel) As StudyMember_SelectByContactViewModel

    Return New StudyMember_SelectByContactViewModel(Me, True) With {.ItemModel = StudyMember_SelectByContactModel}

  End Function

#End Region

#Region " Protected Override Functions "

  ''' <summary>
  ''' The raw reply is returned after loading, so callers can inspect Success themselves.
  ''' </summary>
  Public Async Function GetItemsAsync(ByVal SignedInContactID As Guid) As Task(Of ServerModelListReplyContext(Of StudyMember_SelectByContactModel))

    Dim ServerReply As ServerModelListReplyContext(Of StudyMember_SelectByContactModel) = Nothing
    ServerReply = Await New StudyMemberProxy(UseMaster, False).SelectByContactAsync(SignedInContactID)
    Await LoadListAsync(ServerReply)
    Return ServerReply

  End Function
  Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of StudyMember_SelectByContactModel)) As Task

    ' Load the Viewmodelcontainers from the models.
    If ServerReply.Success = True Then
      ' A failed reply skips this block, leaving existing items, but the refresh below still runs.
      VmList.Clear()
      For Each Model As StudyMember_SelectByContactModel In ServerReply.ModelList
        Dim NewVm As New StudyMember_SelectByContactViewModel(Me, True) With {.ItemModel = Model}
        ' Each view model's data load is awaited before the next is built, so items initialise one
        ' at a time.
        Await NewVm.InitialiseDataloadAsync()
      Next
      RaisePropertyChanged(NameOf(vmList))
    End If

    ' Refresh the collection from the loaded records.
    RefreshCollectionList(SetCurrentRecordEnum.SetToFirst)

  End Function

#End Region

End Class
