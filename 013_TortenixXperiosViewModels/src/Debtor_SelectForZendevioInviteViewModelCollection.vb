' Loads the debtors returned by the proxy's SelectForZendevioInvite call into a list of view
' models. GetItemsAsync fetches the reply and hands it to LoadListAsync, which on success replaces
' VmList with one initialised view model per returned model and then refreshes the displayed list.
' Each parameterised constructor sets the parent links before calling InitialiseViewModel and
' DefineMenuToolBar.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class Debtor_SelectForZendevioInviteViewModelCollection
    Inherits ListBaseViewModelCollection(Of Debtor_SelectForZendevioInviteViewModel)

#Region "Initialise the class"
    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Used when there is no updateable parent: both parent view model links are cleared and the
    ''' list is marked as not a dependency.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        MyBase.new()
        MyBase.ParentUpdateableViewModel = Nothing
        MyBase.ParentViewModel = Nothing
        MyBase.IsDependancyViewModel = False
        MyBase.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        MyBase.new()
        MyBase.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' With no explicit ParentViewModel, the updateable parent serves as both parents.
        If ParentViewModel Is Nothing Then
            MyBase.ParentViewModel = ParentUpdateableViewModel
        Else
            MyBase.ParentViewModel = ParentViewModel
        End If
        MyBase.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub
#End Region

    Public Overloads Function Add(Debtor_SelectForZendevioInviteModel As Debtor_SelectForZendevioInviteModel) As Debtor_SelectForZendevioInviteViewModel
        Return New Debtor_SelectForZendevioInviteViewModel(Me, True) With {.ItemModel = Debtor_SelectForZendevioInviteModel}
    End Function

    Public Async Function GetItemsAsync() As Task(Of ServerModelListReplyContext(Of Debtor_SelectForZendevioInviteModel))
        Dim ServerReply = Await (New DebtorProxy(Me.UseMaster, False)).SelectForZendevioInviteAsync()
        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Debtor_SelectForZendevioInviteModel)) As Task
        ' A failed reply leaves the existing items in place, but the refresh below still runs.
        If ServerReply.Success Then
            Me.VmList.Clear()
            For Each Model In ServerReply.ModelList
                ' Each item's data load is awaited before the next is created, so items load one
                ' after another in reply order.
                Await (New Debtor_SelectForZendevioInviteViewModel(Me, True) With {.ItemModel = Model}).InitialiseDataloadAsync
            Next
            RaisePropertyChanged("vmList")
        End If
        Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.ShowRecords)
    End Function

End Class
