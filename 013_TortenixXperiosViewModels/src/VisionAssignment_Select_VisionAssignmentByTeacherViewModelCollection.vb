' Holds the vision-assignment rows for one teacher and vision period as item view models. A caller
' builds it with its parent view models and then awaits GetItemsAsync. That call fetches the
' models through the data proxy, rebuilds the list from them and hands back the raw server reply.
' Add wraps one model without running its data load.
Imports Tortenix.Xperios.DataProxy

Public Class VisionAssignment_Select_VisionAssignmentByTeacherViewModelCollection
  Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of VisionAssignment_Select_VisionAssignmentByTeacherViewModel)

#Region "Constructors"

  Public Sub New()

    ' Be careful if using this constructor as it will not necessarily define the ParentContainer - use the second constructor
    ' if you don"t want that to occur

    MyBase.New()

  End Sub

  Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)

    ' This constructor will also assign this view as the parent updateable, so that data loads will relay through this view

    Me.ParentUpdateableViewModel = Nothing
    ' Both parents are left as Nothing, so the container given here is the only parent this
    ' instance holds.
    Me.ParentViewModel = Nothing

    MyBase.IsDependancyViewModel = False

    Me.ParentContainerViewModel = ParentContainerViewModel

    InitialiseViewModel()
    DefineMenuToolBar()

  End Sub

  Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel,
                 ByVal ParentContainerViewModel As IContainerViewModel,
                 Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)

    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    ' When no separate parent is passed, the updateable parent also serves as the parent view
    ' model.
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

#Region "Factory Methods"


  Public Function Add(VisionAssignment_Select_VisionAssignmentByTeacherModel As Models.VisionAssignment_Select_VisionAssignmentByTeacherModel) As VisionAssignment_Select_VisionAssignmentByTeacherViewModel

    ' Add to collection

    Return New VisionAssignment_Select_VisionAssignmentByTeacherViewModel(Me, True) With {
        .ItemModel = VisionAssignment_Select_VisionAssignmentByTeacherModel
      }

  End Function

#End Region


#Region "Data Access Methods"

  Public Async Function GetItemsAsync(TeacherID As System.Guid, VisionPeriod As System.Guid) As Task(Of Core.ServerModelListReplyContext(Of Models.VisionAssignment_Select_VisionAssignmentByTeacherModel))

    Dim ModelListServerReply As Core.ServerModelListReplyContext(Of Models.VisionAssignment_Select_VisionAssignmentByTeacherModel)

    ' The UseMaster setting of this collection is passed to a new proxy on every call.
    ModelListServerReply = Await (New VisionAssignmentProxy(Me.UseMaster, False)).Select_VisionAssignmentByTeacherAsync(TeacherID, VisionPeriod)

    Await LoadListAsync(ModelListServerReply)

    ' The reply is returned even when it failed, so the caller can check Success itself.
    Return ModelListServerReply

  End Function


  Private Async Function LoadListAsync(ServerReply As Core.ServerModelListReplyContext(Of Models.VisionAssignment_Select_VisionAssignmentByTeacherModel)) As Task

    ' The page number is reset before the reply is checked, so a failed load still clears it.
    ViewModel.ServerContext.LastRequestPageNo = 0

    ' On a failed reply VmList is left as it was rather than emptied.
    If ServerReply.Success Then

      VmList.Clear()

      For Each ModelItem As Models.VisionAssignment_Select_VisionAssignmentByTeacherModel In ServerReply.ModelList
        ' Each item gets this collection as its parent, and its data load finishes before the next
        ' item is built.
        Await (New VisionAssignment_Select_VisionAssignmentByTeacherViewModel(Me, True) With {
          .ItemModel = ModelItem
        }).InitialiseDataloadAsync()

      Next

      RaisePropertyChanged("vmList")

    End If

    ' This runs on success and failure alike and moves the current record to the first entry.
    RefreshCollectionList(Core.DataEnums.SetCurrentRecordEnum.First)

  End Function

#End Region

End Class
