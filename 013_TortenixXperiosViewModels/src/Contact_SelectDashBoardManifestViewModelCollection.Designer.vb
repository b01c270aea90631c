Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Imports Zendevio.ViewModels

Partial Public Class Contact_SelectDashBoardManifestViewModelCollection
    Inherits ListBaseViewModelCollection(Of Contact_SelectDashBoardManifestViewModel)

    Public Sub New()
    End Sub

    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        MyBase.New()

        ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel

        Call Me.InitialiseViewModel()
        Call Me.DefineMenuToolBar()
    End Sub

    Public Sub New(
        ByVal ParentUpdateableViewModel As IUpdateableViewModel,
        ByVal ParentContainerViewModel As IContainerViewModel,
        Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
        MyBase.New()

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel

        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        Me.ParentContainerViewModel = ParentContainerViewModel

        Call Me.InitialiseViewModel()
        Call Me.DefineMenuToolBar()
    End Sub

    Public Overloads Function Add(
        ByVal Contact_SelectDashBoardManifestModel As Contact_SelectDashBoardManifestModel
    ) As Contact_SelectDashBoardManifestViewModel
        Dim NewModel As New Contact_SelectDashBoardManifestViewModel(Me, True) With {
            .ItemModel = Contact_SelectDashBoardManifestModel
        }
        Return NewModel
    End Function

    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
    End Sub


    Public Async Function GetItemsAsync(ByVal ContactID As Guid) As Task(Of ServerModelListReplyContext(Of Contact_SelectDashBoardManifestModel))
        Dim ServerReply As ServerModelListReplyContext(Of Contact_SelectDashBoardManifestModel) = Nothing

        Dim DataProxy As New ContactProxy(UseMaster, False)
        ServerReply = Await DataProxy.SelectDashBoardManifestAsync(ContactID)

        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function

    Private Async Function LoadListAsync(
        ByVal ServerReply As ServerModelListReplyContext(Of Contact_SelectDashBoardManifestModel)
    ) As Task

        If ServerReply.Success Then
            VmList.Clear()

            For Each Contact_SelectDashBoardManifestModel As Contact_SelectDashBoardManifestModel In ServerReply.ModelList
                Dim NewViewModel As New Contact_SelectDashBoardManifestViewModel(Me, True) With {
                    .ItemModel = Contact_SelectDashBoardManifestModel
                }
                Await NewViewModel.InitialiseDataloadAsync()
            Next

            RaisePropertyChanged("vmList")
        End If


        Call RefreshCollectionList(SetCurrentRecordEnum.Last)
    End Function

End Class
