' Loads the re-invite study member rows for one service type from the server and keeps them as a
' list of item view models. GetItemsAsync fetches the reply through the data proxy, then
' LoadListAsync rebuilds the list from it and refreshes the collection. Constructors record the
' parent view models before calling InitialiseViewModel and DefineMenuToolBar.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models

Public Class StudyMember_SelectReInvitesViewModelCollection
    Inherits ListBaseViewModelCollection(Of StudyMember_SelectReInvitesViewModel)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Used when only a container parent exists: both updateable parents stay Nothing, and the
    ''' collection is not marked as a dependency.
    ''' </summary>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        MyBase.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate ParentViewModel is passed, the updateable parent fills both roles.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Wraps the model in a new view model owned by this collection, without awaiting any data
    ''' load.
    ''' </summary>
    Public Overloads Function Add(ByVal StudyMember_SelectReInvitesModel As StudyMember_SelectReInvitesModel) As StudyMember_SelectReInvitesViewModel
        Return New StudyMember_SelectReInvitesViewModel(Me, True) With {.ItemModel = StudyMember_SelectReInvitesModel}
    End Function

    Public Async Function GetItemsAsync(ByVal ServiceType As Guid) As Task(Of ServerModelListReplyContext(Of StudyMember_SelectReInvitesModel))
        Dim rc As ServerModelListReplyContext(Of StudyMember_SelectReInvitesModel) = Await New DataProxy.StudyMemberProxy(UseMaster, False).SelectReInvitesAsync(ServiceType)

        ' The reply is returned whatever its Success value, so the caller can check it.
        Await LoadListAsync(rc)

        Return rc
    End Function

    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of StudyMember_SelectReInvitesModel)) As Task

        ' On a failed reply the existing items are kept, but RefreshCollectionList below still
        ' runs.
        If ServerReply.Success Then
            VmList.Clear()

            For Each mdl As StudyMember_SelectReInvitesModel In ServerReply.ModelList
                ' Each item's data load is awaited before the next item is created.
                Await New StudyMember_SelectReInvitesViewModel(Me, True) With {.ItemModel = mdl}.InitialiseDataloadAsync()
            Next

            RaisePropertyChanged("vmList")
        End If

        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Yes)

    End Function
End Class
