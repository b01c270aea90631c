' Fetches prospectus items for one venue, service type and language through the prospectus item
' proxy and rebuilds this list of item view models from the reply. GetItemsAsync calls the proxy,
' passes the reply to LoadListAsync, and then returns that same reply so callers can check its
' success. The constructors set the parent view models before InitialiseViewModel and
' DefineMenuToolBar run.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models

Imports Tortenix.Xperios.DataProxy

Public Class ProspectusItem_SelectByServiceTypeVenueViewModelCollection
    Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of ProspectusItem_SelectByServiceTypeVenueViewModel)


#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Top-level form of the collection: it has no updateable parent and is marked as not being a
    ''' dependency view model.
    ''' </summary>
    Sub New(ByVal ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel)
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        MyBase.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Sub New(ByVal ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel, ByVal ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel, Optional ByVal ParentViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate ParentViewModel is given, the updateable parent serves as both parents.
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

    Public Function Add(ByVal ProspectusItem_SelectByServiceTypeVenueModel As Tortenix.Xperios.Models.ProspectusItem_SelectByServiceTypeVenueModel) As ProspectusItem_SelectByServiceTypeVenueViewModel
        ' Builds an item view model with this collection as its owner, holding the given model.
        Return New ProspectusItem_SelectByServiceTypeVenueViewModel(Me, True) With {.ItemModel = ProspectusItem_SelectByServiceTypeVenueModel}
    End Function

#Region " GetItemsAsync "

    Public Async Function GetItemsAsync(ByVal VenueID As Guid, ByVal ServiceType As Guid, ByVal LanguageCode As String) As System.Threading.Tasks.Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of ProspectusItem_SelectByServiceTypeVenueModel))

        Dim ServerReply = Await New Tortenix.Xperios.DataProxy.ProspectusItemProxy(Me.UseMaster, False).SelectByServiceTypeVenueAsync(VenueID, ServiceType, LanguageCode)

        Await LoadListAsync(ServerReply)

        Return ServerReply
    End Function
#End Region

    Private Async Function LoadListAsync(ByVal ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of ProspectusItem_SelectByServiceTypeVenueModel)) As System.Threading.Tasks.Task

        ' A failed reply leaves the current list as it is. Only a successful reply clears the list
        ' and rebuilds it.
        If (ServerReply.Success) Then

            VmList.Clear()

            For Each oModel In ServerReply.ModelList
                Dim oItemViewModel As New ProspectusItem_SelectByServiceTypeVenueViewModel(Me, True) With {.ItemModel = oModel}
                ' Each item's data load is awaited before the next item is created, so items load
                ' one at a time in reply order.
                Await oItemViewModel.InitialiseDataloadAsync()
            Next

            Me.RaisePropertyChanged("vmList")
        End If


        ' Runs whether or not the reply succeeded, and moves the current record to the first
        ' entry.
        Me.RefreshCollectionList(Tortenix.Xperios.Core.DataEnums.SetCurrentRecordEnum.First)

    End Function


End Class
