' Loads the in-force activity plans for one teacher and venue as at a given date, and wraps each
' returned model in a child view model whose parent is this collection. GetItemsAsync fetches the
' list through the diary proxy, hands the reply to LoadListAsync, and then returns that same reply
' to the caller. Both parameterised constructors set the parent links first, then call
' InitialiseViewModel and then DefineMenuToolBar.
Imports Tortenix.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class Diary_SelectInForceActivityPlansByVenueTeacherViewModelCollection
    Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of Tortenix.Xperios.ViewModels.Diary_SelectInForceActivityPlansByVenueTeacherViewModel)

    Public Sub New()

        MyBase.new
    End Sub

    Public Sub New(ByVal ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel)

        MyBase.New

        'N.B. "Passing" NULL values to the "MyBase.New" function... doesn't seem to work
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing

        ' Only the container-only constructor sets this flag to False; the other constructors
        ' leave whatever value the base class gives it.
        MyBase.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        ' Runs after all parent links are assigned and before the menu toolbar is defined.
        InitialiseViewModel()

        DefineMenuToolBar()

    End Sub

    Public Sub New(ByVal ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel _
                   , ByVal ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel _
                   , Optional ByVal ParentViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel = Nothing)

        MyBase.New

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel

        ' When no separate parent is passed, the updateable parent also serves as ParentViewModel,
        ' so ParentViewModel ends up Nothing only if both arguments are Nothing.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()

        DefineMenuToolBar()

    End Sub

    Public Overloads Function Add(ByVal Diary_SelectInForceActivityPlansByVenueTeacherModel As Tortenix.Xperios.Models.Diary_SelectInForceActivityPlansByVenueTeacherModel) As Tortenix.Xperios.ViewModels.Diary_SelectInForceActivityPlansByVenueTeacherViewModel

        ' The child is built with this collection as its parent and True as the second argument,
        ' the same way LoadListAsync builds its children.
        Dim ChildViewModel As New Tortenix.Xperios.ViewModels.Diary_SelectInForceActivityPlansByVenueTeacherViewModel(Me, True)

        ChildViewModel.ItemModel = Diary_SelectInForceActivityPlansByVenueTeacherModel

        Return ChildViewModel
    End Function

    Public Async Function GetItemsAsync(ByVal TeacherID As Guid, ByVal VenueID As Guid, ByVal AsAt As Date) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.Diary_SelectInForceActivityPlansByVenueTeacherModel))

        Dim ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.Diary_SelectInForceActivityPlansByVenueTeacherModel)

        ' UseMaster is passed to the proxy along with False, and the teacher, venue and date go to
        ' the server call unchanged.
        ServerReply = Await New Tortenix.Xperios.DataProxy.DiaryProxy(Me.UseMaster, False).SelectInForceActivityPlansByVenueTeacherAsync(TeacherID, VenueID, AsAt)

        Await LoadListAsync(ServerReply)

        ' The reply is returned whether or not it succeeded, so callers must check Success
        ' themselves.
        Return ServerReply

    End Function

    Private Async Function LoadListAsync(ByVal ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.Diary_SelectInForceActivityPlansByVenueTeacherModel)) As Task

        Dim _ServerModel As Tortenix.Xperios.Models.Diary_SelectInForceActivityPlansByVenueTeacherModel

        ' On a failed reply, the existing VmList is kept as it is.
        If ServerReply.Success = True Then

            Me.VmList.Clear()

            For Each _ServerModel In ServerReply.ModelList

                Dim _ViewModel As Tortenix.Xperios.ViewModels.Diary_SelectInForceActivityPlansByVenueTeacherViewModel
                Dim _ServerReply As Tortenix.Xperios.Core.ServerReplyContext

                _ViewModel = New Tortenix.Xperios.ViewModels.Diary_SelectInForceActivityPlansByVenueTeacherViewModel(Me, True)
                _ViewModel.ItemModel = _ServerModel
                ' Each child's data load is awaited before the next model is processed, so items
                ' are initialised one after another.
                _ServerReply = Await _ViewModel.InitialiseDataloadAsync()

            Next

            RaisePropertyChanged("vmList")

        End If

        ' Runs on success and failure alike and moves the current record to the first item.
        Me.RefreshCollectionList(Tortenix.Xperios.Core.DataEnums.SetCurrentRecordEnum.First)

    End Function

End Class
