Imports System.ComponentModel
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Zendevio.Models

Public Class ZendevioPost_SelectByParentPostViewModelCollection
   Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of ZendevioPost_SelectByParentPostViewModel)


#Region " Constructors "

#Region " Without parent "

   Public Sub New()

      MyBase.New()

   End Sub

   ''' <summary>
   ''' Use this constructor for Container parent view-models.  It passes a reference to itself and it's own parent container view-model
   ''' to intiatialise the view-models internal parent references.
   ''' </summary>
   Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)

      MyBase.New()
      ' A container-owned collection has no updateable parent and is not a dependency view-model.
      Me.ParentUpdateableViewModel = Nothing
      Me.ParentViewModel = Nothing
      IsDependancyViewModel = False
      Me.ParentContainerViewModel = ParentContainerViewModel
      ' Parent references are set before InitialiseViewModel so they are in place when it runs.
      InitialiseViewModel()

   End Sub

#End Region

   ''' <summary>
   ''' Use this constructor for UpdateableView-model parent view-models.  It passes a reference to itself and it's own parent container
   ''' view-model to intiatialise the view-models internal parent references.
   ''' </summary>
   Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)

      MyBase.New()
      Me.ParentUpdateableViewModel = ParentUpdateableViewModel
      ' With no separate parent given, the updateable parent serves as both parent references.
      If ParentViewModel Is Nothing Then
         Me.ParentViewModel = ParentUpdateableViewModel
      Else
         Me.ParentViewModel = ParentViewModel
      End If

      Me.ParentContainerViewModel = ParentContainerViewModel
      InitialiseViewModel()

   End Sub

#End Region

#Region " Overrides "

   Public Shadows Function Add(ByVal ZendevioPost_SelectByParentPostModel As ZendevioPost_SelectByParentPostModel) As ZendevioPost_SelectByParentPostViewModel

      ' Unlike LoadListAsync, this does not await InitialiseDataloadAsync on the new item.
      Return New ZendevioPost_SelectByParentPostViewModel(Me, True) With {.ItemModel = ZendevioPost_SelectByParentPostModel}

   End Function

#End Region

#Region " Overrides "

   Public Overrides Sub RefreshModifiedItem(ByVal ID As System.Guid)

   End Sub

#End Region

#Region " Get Items "

   ''' <summary>
   ''' Returns a ModelListReply object containing the requested Collection.
   ''' </summary>
   Public Async Function GetItemsAsync(ByVal Offset As Int32, 
                                       ByVal Take As Int32, 
                                       ByVal PostParent As Guid, 
                                       ByVal ZendevioID As Guid, 
                                       ByVal PostsMadeBeforeDateTime As Date, 
                                       ByVal PostsMadeSinceDateTime As Date) As Task(Of ServerModelListReplyContext(Of Zendevio.Models.ZendevioPost_SelectByParentPostModel))

      Dim ServerReply As ServerModelListReplyContext(Of Zendevio.Models.ZendevioPost_SelectByParentPostModel)

      ' Call the data proxy layer.
      Dim DataProxy As New Zendevio.DataProxy.ZendevioPostProxy(UseMaster)
      ServerReply = Await DataProxy.SelectByParentPostAsync(Offset, Take, PostParent, ZendevioID, PostsMadeBeforeDateTime, PostsMadeSinceDateTime)

      ' Load the reply object.
      Await LoadListAsync(ServerReply)

      ' Return the reply list.
      Return ServerReply

   End Function

   Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Zendevio.Models.ZendevioPost_SelectByParentPostModel)) As Task

      ' On failure the existing items are left in place, and the reply is still returned so the
      ' caller can read Success.
      If ServerReply.Success Then

         ' Load all items in the Model collection into the View Model Live list
         VmList.Clear()

         For Each Item As Zendevio.Models.ZendevioPost_SelectByParentPostModel In ServerReply.ModelList
            ' Each reply is prepared and awaited in turn, so items are set up in the order the
            ' service returned them.
            Await New ZendevioPost_SelectByParentPostViewModel(Me, True) With {.ItemModel = Item}.InitialiseDataloadAsync
         Next

         RaisePropertyChanged("vmList")

      End If

      ' This runs whether or not the fetch succeeded, so after a failed call the screen is
      ' refreshed over the items it already had, with the first record made current.
      RefreshCollectionList(SetCurrentRecordEnum.First)

   End Function

#End Region

End Class
