' Fetches detailed association rows for one ZendevioID through the customer-association proxy and
' loads each row into a CustomerAssociation_SelectDetailedAssociationsViewModel. GetItemsAsync
' calls the proxy and then LoadListAsync. An attached item adds itself to vmList from its
' constructor, so Add and the load loop only create items. The constructors set the parent links
' before InitialiseViewModel and DefineMenuToolBar run.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

''' <summary>
''' List of detailed customer associations for one ZendevioID, loaded from the
''' customer-association proxy.
''' </summary>
Public Class CustomerAssociation_SelectDetailedAssociationsViewModelCollection
    Inherits ListBaseViewModelCollection(Of CustomerAssociation_SelectDetailedAssociationsViewModel)

#Region "Constructor"
    Public Sub New()
        MyBase.new()
    End Sub

    ''' <summary>
    ''' Top-level form: no updateable parent and no view-model parent, and it is not a dependency
    ''' view model.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        MyBase.New()
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        MyBase.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        MyBase.New()
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' Without a separate ParentViewModel, the updateable parent is used for both links.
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

#Region "List Functions"

    Public Overloads Function Add(CustomerAssociation_SelectDetailedAssociationsModel As Models.CustomerAssociation_SelectDetailedAssociationsModel) As CustomerAssociation_SelectDetailedAssociationsViewModel
        ' Passing True attaches the new item to vmList inside its constructor.
        Dim vm = New CustomerAssociation_SelectDetailedAssociationsViewModel(Me, True) With {.ItemModel = CustomerAssociation_SelectDetailedAssociationsModel}
        Return vm
    End Function
#End Region

#Region "Server Functions"

    ''' <summary>
    ''' Fills the list with rows for the given ZendevioID, then returns the reply so callers can
    ''' check Success.
    ''' </summary>
    Public Async Function GetItemsAsync(ZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of Models.CustomerAssociation_SelectDetailedAssociationsModel))
        Dim CustomerAssociationProxy As New DataProxy.CustomerAssociationProxy(Me.UseMaster, False)
        Dim ServerModel = Await CustomerAssociationProxy.SelectDetailedAssociationsAsync(ZendevioID)
        Await LoadListAsync(ServerModel)
        Return ServerModel
    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Models.CustomerAssociation_SelectDetailedAssociationsModel)) As Task
        ' Only a successful reply clears the current rows. The items from ModelList are then
        ' appended in reply order, and each one's data load is awaited in turn.
        If ServerReply.Success Then VmList.Clear()

        For Each CustomerAssociation_SelectDetailedAssociationsModel As Models.CustomerAssociation_SelectDetailedAssociationsModel In ServerReply.ModelList
            Await (New CustomerAssociation_SelectDetailedAssociationsViewModel(Me, True) With {.ItemModel = CustomerAssociation_SelectDetailedAssociationsModel}).InitialiseDataloadAsync
        Next
        RaisePropertyChanged("vmList")
        ' After the loop, the vmList change is announced once and the first row is made current.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SetAsFirst)
    End Function

#End Region


End Class
