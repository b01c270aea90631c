' Loads resources filtered by teacher and resource group from the server through ResourceProxy,
' and wraps each returned model in a Resource_SelectByResourceGroupAndTeacherIDViewModel whose
' parent is this collection. GetItemsAsync fetches the reply, passes it to LoadListAsync, and
' returns that same reply so callers can check its outcome. The parameterised constructors record
' the parent view models before initialising the view model and its menu toolbar.
Imports Tortenix.Core
Imports Tortenix.Xperios.Models
Public Class Resource_SelectByResourceGroupAndTeacherIDViewModelCollection
    Inherits ListBaseViewModelCollection(Of Tortenix.Xperios.ViewModels.Resource_SelectByResourceGroupAndTeacherIDViewModel)

    ''' <summary>
    ''' Only the base constructor runs here, so neither InitialiseViewModel nor DefineMenuToolBar is
    ''' called.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' A stand-alone collection with only a container parent, so both updateable parents are
    ''' cleared and it is not marked as a dependency.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel)
        MyBase.New()
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Sub New(ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel, ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel, Optional ByVal ParentViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel = Nothing)
        MyBase.New()
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When ParentViewModel is omitted, the updateable parent fills both roles.
        If ParentViewModel Is Nothing Then Me.ParentViewModel = ParentUpdateableViewModel Else Me.ParentViewModel = ParentViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' The new view model gets this collection as parent and the given model, but no data-load
    ''' initialisation is awaited here.
    ''' </summary>
    Public Function Add(ByVal Resource_SelectByResourceGroupAndTeacherIDModel As Tortenix.Xperios.Models.Resource_SelectByResourceGroupAndTeacherIDModel) As Resource_SelectByResourceGroupAndTeacherIDViewModel
        Dim Resource_SelectByResourceGroupAndTeacherIDViewModel As Resource_SelectByResourceGroupAndTeacherIDViewModel = New Resource_SelectByResourceGroupAndTeacherIDViewModel(Me, True)
        Resource_SelectByResourceGroupAndTeacherIDViewModel.ItemModel = Resource_SelectByResourceGroupAndTeacherIDModel
        Return Resource_SelectByResourceGroupAndTeacherIDViewModel
    End Function

    Public Async Function GetItemsAsync(ByVal TeacherID As Guid, ByVal ResourceGroup As Guid) As Task(Of ServerModelListReplyContext(Of Resource_SelectByResourceGroupAndTeacherIDModel))
        ' TeacherID is passed before ResourceGroup, matching this method's own parameter order.
        Dim ServerReply As ServerModelListReplyContext(Of Resource_SelectByResourceGroupAndTeacherIDModel) = Await New Tortenix.Xperios.DataProxy.ResourceProxy(UseMaster, False).SelectByResourceGroupAndTeacherIDAsync(TeacherID, ResourceGroup)
        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Resource_SelectByResourceGroupAndTeacherIDModel)) As Task
        ' A failed reply leaves the existing entries untouched.
        If ServerReply.Success Then
            VmList.Clear()
            For Each Resource_SelectByResourceGroupAndTeacherIDModel As Resource_SelectByResourceGroupAndTeacherIDModel In ServerReply.ModelList
                Dim Resource_SelectByResourceGroupAndTeacherIDViewModel As New Resource_SelectByResourceGroupAndTeacherIDViewModel(Me, True)
                Resource_SelectByResourceGroupAndTeacherIDViewModel.ItemModel = Resource_SelectByResourceGroupAndTeacherIDModel
                ' Each item's data load is awaited in turn, so items initialise one after another.
                Await Resource_SelectByResourceGroupAndTeacherIDViewModel.InitialiseDataloadAsync
            Next
            RaisePropertyChanged("vmList")
        End If
        ' This runs even after a failed reply, selecting the first record of whatever the list
        ' holds.
        RefreshCollectionList(Tortenix.Xperios.Core.DataEnums.SetCurrentRecordEnum.First)
    End Function

End Class
