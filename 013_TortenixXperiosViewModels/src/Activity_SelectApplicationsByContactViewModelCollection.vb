' Loads, for one contact ID, the models returned by ActivityProxy.SelectApplicationsByContactAsync
' and wraps each in an Activity_SelectApplicationsByContactViewModel. GetItemsAsync fetches the
' server reply and hands it to LoadListAsync, which rebuilds VmList only when the reply reports
' success. Each new item view model receives this collection as its owner and finishes its own
' data load before the next one is built.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Public Class Activity_SelectApplicationsByContactViewModelCollection
    Inherits ListBaseViewModelCollection(Of Activity_SelectApplicationsByContactViewModel)


    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' For a collection hosted only by a container: both parent references are cleared and it is
    ''' marked as not a dependency before initialisation and toolbar setup run.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing

        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel

        ' When no separate ParentViewModel is given, the updateable parent serves as both.
        If IsNothing(ParentViewModel) Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Function Add(Activity_SelectApplicationsByContactModel As Activity_SelectApplicationsByContactModel) As Activity_SelectApplicationsByContactViewModel

        Add = New Activity_SelectApplicationsByContactViewModel(Me, True)
        Add.ItemModel = Activity_SelectApplicationsByContactModel
    End Function

    Public Overrides Sub RefreshModifiedItem(ID As System.Guid)

    End Sub

    Public Async Function GetItemsAsync(ContactID As Guid) As Task(Of ServerModelListReplyContext(Of Activity_SelectApplicationsByContactModel))
        Dim ServerReply As ServerModelListReplyContext(Of Activity_SelectApplicationsByContactModel)
        Dim ActivityProxy As New ActivityProxy(UseMaster, False)

        ' UseMaster is passed to the proxy unchanged, so the caller decides which source is
        ' queried.
        ServerReply = Await ActivityProxy.SelectApplicationsByContactAsync(ContactID)

        Await LoadListAsync(ServerReply)

        ' The reply is returned whether or not it succeeded, so callers can check Success
        ' themselves.
        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Activity_SelectApplicationsByContactModel)) As Task

        ' On a failed reply VmList is not cleared, so earlier items remain.
        If ServerReply.Success = True Then
            VmList.Clear()

            For Each Activity_SelectApplicationsByContactModel In ServerReply.ModelList
                Dim Activity_SelectApplicationsByContactViewModel As New Activity_SelectApplicationsByContactViewModel(Me, True)
                Activity_SelectApplicationsByContactViewModel.ItemModel = Activity_SelectApplicationsByContactModel

                Await Activity_SelectApplicationsByContactViewModel.InitialiseDataloadAsync()
            Next

            RaisePropertyChanged("vmList")
        End If

        ' This runs on both success and failure, moving the current record to the first item or
        ' the default.
        RefreshCollectionList(SetCurrentRecordEnum.FirstOrDefault)
    End Function

End Class
