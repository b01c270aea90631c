' Fetches the sibling records for a pupil, debtor and start date from the pupil proxy and rebuilds
' the collection's item view models from the server reply. GetItemsAsync gets the reply and passes
' it to LoadListAsync. LoadListAsync replaces the list contents only when the reply succeeded, and
' it refreshes the collection either way. Both parameterised constructors set the parent
' references before calling InitialiseViewModel and DefineMenuToolBar.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Core
Public Class Pupil_FindSiblingsAcrossGroupsViewModelCollection
    Inherits ListBaseViewModelCollection(Of Pupil_FindSiblingsAcrossGroupsViewModel)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ParentContainerViewModel As IContainerViewModel)

        ' Standalone use: there is no updateable parent or parent view model, and the collection
        ' is not marked as a dependency.
        ParentUpdateableViewModel = Nothing
        ParentViewModel = Nothing
        IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub
    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate parent is given, the updateable parent also serves as ParentViewModel.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub
    Public Overloads Function Add(Pupil_FindSiblingsAcrossGroupsModel As Pupil_FindSiblingsAcrossGroupsModel) As Pupil_FindSiblingsAcrossGroupsViewModel
        Return New Pupil_FindSiblingsAcrossGroupsViewModel(Me, True) With {.ItemModel = Pupil_FindSiblingsAcrossGroupsModel}
    End Function
    Public Async Function GetItemsAsync(PupilID As Guid, Debtor As Guid, StartDate As Date) As Task(Of ServerModelListReplyContext(Of Pupil_FindSiblingsAcrossGroupsModel))

        Dim Proxy As New PupilProxy(UseMaster, False)
        Dim ServerReply As ServerModelListReplyContext(Of Pupil_FindSiblingsAcrossGroupsModel) = Await Proxy.FindSiblingsAcrossGroupsAsync(PupilID, Debtor, StartDate)

        ' The reply is returned so callers can check Success themselves.
        Await LoadListAsync(ServerReply)

        Return ServerReply
    End Function
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Pupil_FindSiblingsAcrossGroupsModel)) As Task

        If ServerReply.Success Then

            ' The list is cleared only after a successful reply, so a failed call leaves the
            ' earlier items in place.
            VmList.Clear()

            For Each Pupil_FindSiblingsAcrossGroupsModel In ServerReply.ModelList

                Dim Pupil_FindSiblingsAcrossGroupsViewModel As New Pupil_FindSiblingsAcrossGroupsViewModel(Me, True) With {.ItemModel = Pupil_FindSiblingsAcrossGroupsModel}

                ' Each item's data load is awaited before the next item is created, so items
                ' initialise one after another.
                Await Pupil_FindSiblingsAcrossGroupsViewModel.InitialiseDataloadAsync
            Next
            RaisePropertyChanged("vmList")
        End If
        ' This refresh runs whether or not the call succeeded, and it does not change the current
        ' record.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.None_)
    End Function
End Class
