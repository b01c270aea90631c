' Loads the pay-processed results for one teacher from the back-end proxy into a list of item view
' models and exposes them as a grid collection. GetItemsAsync fetches the reply and hands it to
' LoadListAsync, which rebuilds VmList only on success. Item view models attach themselves to the
' list in their own constructor. The constructors set the parent links that items use to reach
' their updateable and container view models.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Public Class TeacherPayClaim_SetPayProcessedViewModelCollection
    Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of TeacherPayClaim_SetPayProcessedViewModel)

#Region "Constructors"
    'Design Mode
    Public Sub New()

    End Sub
    'Root List
    Public Sub New(ByVal ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel)
        MyBase.New()
        ParentUpdateableViewModel = Nothing
        ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    'Dependancy
    'Used to load collection from relationship
    Public Sub New(ByVal ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel,
                   ByVal ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel,
                   Optional ByVal ParentViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel = Nothing)

        MyBase.New()
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel

        If ParentViewModel Is Nothing Then
            ' When no separate parent view model is given, the updateable parent fills both links.
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' The item view model appends itself to VmList during construction, so Add needs no explicit
    ''' insert; unlike LoadListAsync, it does not run InitialiseDataloadAsync.
    ''' </summary>
    Public Function Add(ByVal TeacherPayClaim_SetPayProcessedModel As Tortenix.Xperios.Models.TeacherPayClaim_SetPayProcessedModel) As TeacherPayClaim_SetPayProcessedViewModel
        Dim NewVM As New TeacherPayClaim_SetPayProcessedViewModel(Me, True) With {.ItemModel = TeacherPayClaim_SetPayProcessedModel}
        Return NewVM
    End Function
    ''' <summary>
    ''' Get all collection requested from the back end proxy
    ''' </summary>
    Public Async Function GetItemsAsync(ByVal TeacherID As System.Guid) As System.Threading.Tasks.Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.TeacherPayClaim_SetPayProcessedModel))
        ' The reply is returned even when Success is False, so callers can inspect the failure.
        Dim ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.TeacherPayClaim_SetPayProcessedModel) = Await New Tortenix.Xperios.DataProxy.TeacherPayClaimProxy(Me.UseMaster, False).SetPayProcessedAsync(TeacherID)
        'Load list
        Await LoadListAsync(ServerReply)
        'Return reply
        Return ServerReply
    End Function
    'Load the collection of entities
    Private Async Function LoadListAsync(ByVal ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.TeacherPayClaim_SetPayProcessedModel)) As Task

        ' On failure the existing items are kept. On success, a reply with three models clears the
        ' list and appends three items in reply order, each awaited through its data load before
        ' the next is created. In either case the list is then refreshed with the first record
        ' made current.
        If ServerReply.Success = True Then
            VmList.Clear()

            For Each ItemModel In ServerReply.ModelList
                Dim NewVM As New TeacherPayClaim_SetPayProcessedViewModel(Me, True) With {.ItemModel = ItemModel}
                Await NewVM.InitialiseDataloadAsync()
            Next
            RaisePropertyChanged("vmList")

        End If
        'Refresh the collection list
        RefreshCollectionList(Tortenix.Xperios.Core.DataEnums.SetCurrentRecordEnum.First)
    End Function
#End Region

End Class
