' Loads the waiting service requests for a booker into a list of view models. GetItemsAsync
' fetches the model list through the service request proxy, then LoadListAsync rebuilds the view
' model entries, awaiting each item's data load in turn, and finally refreshes the collection with
' the first record current. The parameterised constructors store the parent links and call
' InitialiseViewModel before any loading.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class ServiceRequest_SelectWaitingBySchoolViewModelCollection
    Inherits ListBaseViewModelCollection(Of ServiceRequest_SelectWaitingBySchoolViewModel)


    'Constructor
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Standalone use: there is no updateable parent and the collection is not a dependency, so
    ''' only the container is linked.
    ''' </summary>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        Me.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' When ParentViewModel is omitted, the updateable parent also serves as ParentViewModel.
    ''' </summary>
    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        Me.InitialiseViewModel()
    End Sub

    'Add item
    Public Overloads Function Add(ByVal ServiceRequest_SelectWaitingBySchoolModel As Models.ServiceRequest_SelectWaitingBySchoolModel) As ServiceRequest_SelectWaitingBySchoolViewModel
        ' Built with this collection as owner, in the same way as the items created during
        ' loading.
        Dim AddedItem As New ServiceRequest_SelectWaitingBySchoolViewModel(Me, True)
        AddedItem.ItemModel = ServiceRequest_SelectWaitingBySchoolModel
        Return AddedItem
    End Function

    'Load collection methods - Get list from proxy
    Public Async Function GetItemsAsync(ByVal BookerID As Guid, ByVal LanguageCode As String) As Task(Of ServerModelListReplyContext(Of ServiceRequest_SelectWaitingBySchoolModel))
        ' Only BookerID is passed to the proxy, and the reply is returned so callers can check
        ' Success themselves.
        Dim ServerReply As ServerModelListReplyContext(Of ServiceRequest_SelectWaitingBySchoolModel) = Await New ServiceRequestProxy(Me.UseMaster, False).SelectWaitingBySchoolAsync(BookerID)
        Await Me.LoadListAsync(ServerReply)
        Return ServerReply
    End Function

    'Load collection methods - Load view model list from model list
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ServiceRequest_SelectWaitingBySchoolModel)) As Task

        ' On a failed reply the existing entries are left as they were.
        If ServerReply.Success Then

            'Clear collection
            Me.VmList.Clear()

            'Add new items
            For Each ServiceRequest_SelectWaitingBySchoolModel As ServiceRequest_SelectWaitingBySchoolModel In ServerReply.ModelList
                Dim NewViewModelItem As New ServiceRequest_SelectWaitingBySchoolViewModel(Me, True)
                NewViewModelItem.ItemModel = ServiceRequest_SelectWaitingBySchoolModel
                ' Awaited inside the loop, so items load one after another in reply order.
                Await NewViewModelItem.InitialiseDataloadAsync
            Next
            Me.RaisePropertyChanged("vmList")
        End If

        ' Runs on success and failure alike, so the current record moves to the first entry either
        ' way.
        Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
    End Function


End Class
