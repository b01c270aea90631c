' Holds the list of sibling-search items, fetches them from the server through PupilProxy and
' turns each returned model into an item view model. The constructors wire the parent view models
' before initialisation. GetItemsAsync calls the proxy and then LoadListAsync fills VmList from
' the reply.
Imports Tortenix.Core
Imports Tortenix.Core.Interfaces
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class Pupil_FindSiblingsAcrossAllViewModelCollection
    Inherits ListBaseViewModelCollection(Of Pupil_FindSiblingsAcrossAllViewModel)
    ''' <summary>
    ''' Leaves every parent unset and skips initialisation; the design-mode item is built on this.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        ParentUpdateableViewModel = Nothing
        ParentViewModel = Nothing
        IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' Without an explicit ParentViewModel, the updateable parent fills both roles.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Function Add(ByVal Pupil_FindSiblingsAcrossAllModel As Pupil_FindSiblingsAcrossAllModel) As Pupil_FindSiblingsAcrossAllViewModel
        ' The item adds itself to VmList in its constructor because Attach is True; the model is
        ' assigned after that.
        Return New Pupil_FindSiblingsAcrossAllViewModel(Me, True) With {.ItemModel = Pupil_FindSiblingsAcrossAllModel}
    End Function

    Public Async Function GetItemsAsync(PupilID As Guid, Debtor As Guid, StartDate As Date) As Task(Of ServerModelListReplyContext(Of Pupil_FindSiblingsAcrossAllModel))
        ' The whole reply is returned so the caller can check Success as well as the list.
        Dim ServerReply As ServerModelListReplyContext(Of Pupil_FindSiblingsAcrossAllModel) = Await New PupilProxy(UseMaster, False).FindSiblingsAcrossAllAsync(PupilID, Debtor, StartDate)
        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Pupil_FindSiblingsAcrossAllModel)) As Task
        ' The list is cleared only on success; otherwise the existing items stay and any returned
        ' models are appended to them.
        If ServerReply.Success Then
            VmList.Clear()
        End If
        For Each item In ServerReply.ModelList
            ' Each item attaches itself through its constructor, and items are initialised one
            ' after another, each awaited before the next.
            Await New Pupil_FindSiblingsAcrossAllViewModel(Me, True) With {.ItemModel = item}.InitialiseDataloadAsync()
        Next
        ' Notification and refresh come after the loop, so bound views update once for the whole
        ' load.
        RaisePropertyChanged(NameOf(vmList))
        RefreshCollectionList()
    End Function

End Class
