' Loads the pupil progression summaries for one group member from the server and wraps each
' returned model in a child view model. GetItemsAsync fetches them through the group member proxy,
' then LoadListAsync rebuilds the list and notifies bound views. The reply is returned so callers
' can check whether the load succeeded. The constructors that take parents assign every parent
' link before InitialiseViewModel and DefineMenuToolBar run.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class GroupMember_SelectPupilProgressionSummaryViewModelCollection
   Inherits ListBaseViewModelCollection(Of GroupMember_SelectPupilProgressionSummaryViewModel)

#Region " Constructors "

   Public Sub New()
      MyBase.New()

   End Sub

   Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
      MyBase.New()

      ' Standalone use: there is no updateable or plain parent, and the collection is not marked
      ' as a dependency.
      Me.ParentUpdateableViewModel = Nothing
      Me.ParentViewModel = Nothing
      MyBase.IsDependancyViewModel = False

      Me.ParentContainerViewModel = ParentContainerViewModel

      ' when called from dialog or independant, initialise datproxy with DB Master setting 
      ' and define Dialog icons in titlebar and Toobar 
      InitialiseViewModel()
      DefineMenuToolBar()

   End Sub

   Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel,
                  ByVal ParentContainerViewModel As IContainerViewModel,
                  Optional ParentViewModel As IUpdateableViewModel = Nothing)
      MyBase.New()

      Me.ParentUpdateableViewModel = ParentUpdateableViewModel
      ' When no separate parent view model is passed, the updateable parent is used for both
      ' roles.
      If ParentViewModel Is Nothing Then
         Me.ParentViewModel = ParentUpdateableViewModel
      Else
         Me.ParentViewModel = ParentViewModel
      End If
      Me.ParentContainerViewModel = ParentContainerViewModel

      ' when called from dialog or independant, initialise datproxy with DB Master setting 
      ' and define Dialog icons in titlebar and Toobar 
      InitialiseViewModel()
      DefineMenuToolBar()

   End Sub

#End Region

#Region " Public Child ViewModel Collection Functions "

   Public Function Add(GroupMember_SelectPupilProgressionSummaryModel As GroupMember_SelectPupilProgressionSummaryModel) _
                 As GroupMember_SelectPupilProgressionSummaryViewModel
      ' The child gets this collection as its owner and the True flag, and its model is set by the
      ' object initializer after construction.
      Return New GroupMember_SelectPupilProgressionSummaryViewModel(Me, True) _
                  With {.ItemModel = GroupMember_SelectPupilProgressionSummaryModel}
   End Function

#End Region

#Region "Data Access and Overrides"

   Public Async Function GetItemsAsync(GroupMember As Guid) _
                    As Task(Of Core.ServerModelListReplyContext(Of GroupMember_SelectPupilProgressionSummaryModel))
      Dim ServerReply As Core.ServerModelListReplyContext(Of GroupMember_SelectPupilProgressionSummaryModel)

      ' A new proxy is made on each call with the collection's UseMaster setting, so the database
      ' chosen follows that flag.
      ServerReply = Await New DataProxy.GroupMemberProxy(Me.UseMaster, False).
                                  SelectPupilProgressionSummaryAsync(GroupMember)

      Await LoadListAsync(ServerReply)

      Return ServerReply

   End Function

   Private Async Function LoadListAsync(ServerReply As Core.ServerModelListReplyContext(Of GroupMember_SelectPupilProgressionSummaryModel)) As Task
      Dim ChildViewModel As GroupMember_SelectPupilProgressionSummaryViewModel
      Dim ChildReply As Core.ServerReplyContext

      ' On a failed reply the existing items are kept, but the notification and refresh below
      ' still run.
      If ServerReply.Success Then
         VmList.Clear()

         For Each ItemModel In ServerReply.ModelList
            ChildViewModel = New GroupMember_SelectPupilProgressionSummaryViewModel(Me, True) _
                                 With {.ItemModel = ItemModel}

            ' Each child loads its own data before the next child is created, so items are
            ' initialised one at a time.
            ChildReply = Await ChildViewModel.InitialiseDataloadAsync()

         Next
      End If

      Me.RaisePropertyChanged(NameOf(VmList))
      RefreshCollectionList(Core.DataEnums.SetCurrentRecordEnum.ModelList)

   End Function

#End Region

End Class
