' Holds the view models for one contact's records returned by the SLA proxy's
' SelectUnsignedByContactAsync. GetItemsAsync fetches the reply, and LoadListAsync rebuilds VmList
' from it before refreshing the collection. Each constructor with parents sets the parent links,
' then calls InitialiseViewModel and DefineMenuToolBar in that order.
Imports Tortenix.Xperios.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.DataEnums
Imports Tortenix.Xperios.DataProxy

Public Class SLA_SelectUnsignedByContactViewModelCollection
    Inherits ListBaseViewModelCollection(Of SLA_SelectUnsignedByContactViewModel)

#Region " Construction & Destruction "
    Public Sub New()
    End Sub
    ''' <summary>
    ''' With only a container, the parent view-model links are cleared and the collection is marked
    ''' as not a dependency view model.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        MyBase.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub
    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate ParentViewModel is passed, the updateable parent also serves as the
        ' parent view model.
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

    Public Function Add(SLA_SelectUnsignedByContactModel As SLA_SelectUnsignedByContactModel) As SLA_SelectUnsignedByContactViewModel
        Dim vm As SLA_SelectUnsignedByContactViewModel
        ' This method does not touch VmList or call InitialiseDataloadAsync, unlike LoadListAsync.
        vm = New SLA_SelectUnsignedByContactViewModel(Me, True) With {.ItemModel = SLA_SelectUnsignedByContactModel}
        Return vm
    End Function


    Public Async Function GetItemsAsync(ContactID As Guid) As Task(Of ServerModelListReplyContext(Of SLA_SelectUnsignedByContactModel))
        Dim serverReply As ServerModelListReplyContext(Of SLA_SelectUnsignedByContactModel)
        ' The reply is returned even when Success is false, so callers can inspect it.
        serverReply = Await New SLAProxy(UseMaster, False).SelectUnsignedByContactAsync(ContactID)
        Await LoadListAsync(serverReply)
        Return serverReply
    End Function


    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of SLA_SelectUnsignedByContactModel)) As Task

        ' A failed reply leaves the current VmList contents in place.
        If ServerReply.Success = True Then
            VmList.Clear()
            For Each Model In ServerReply.ModelList
                ' Models are loaded one at a time, each awaited before the next starts.
                Await New SLA_SelectUnsignedByContactViewModel(Me, True) With {.ItemModel = Model}.InitialiseDataloadAsync()
            Next
            RaisePropertyChanged("vmList")
        End If
        ' This runs whether or not the reply succeeded.
        RefreshCollectionList(SetCurrentRecordEnum.Second)

    End Function

End Class
