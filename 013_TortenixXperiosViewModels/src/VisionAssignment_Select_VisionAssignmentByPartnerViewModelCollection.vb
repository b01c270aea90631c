' Fetches a partner's vision assignments for one vision period from the server and shows each as
' its own item view model. GetItemsAsync queries the proxy, passes the reply to LoadListAsync and
' then returns the reply. On success, VmList is cleared and rebuilt, with each item's data load
' awaited in turn. On failure, the previous list is kept. In both cases the collection is
' refreshed with the first record current.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.ClientServices
Imports Tortenix.Core.UI
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Public Class VisionAssignment_Select_VisionAssignmentByPartnerViewModelCollection
    Inherits ListBaseViewModelCollection(Of VisionAssignment_Select_VisionAssignmentByPartnerViewModel)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' With only a container, both parent links are cleared and the collection is marked as not a
    ''' dependency before initialising.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        MyBase.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate parent is given, the updateable parent fills both parent roles.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Overloads Function Add(VisionAssignment_Select_VisionAssignmentByPartnerModel As VisionAssignment_Select_VisionAssignmentByPartnerModel) As VisionAssignment_Select_VisionAssignmentByPartnerViewModel
        ' Built the same way as the items in LoadListAsync, with this collection as owner.
        Dim VisionAssignment_Select_VisionAssignmentByPartnerVM As New VisionAssignment_Select_VisionAssignmentByPartnerViewModel(Me, True)
        VisionAssignment_Select_VisionAssignmentByPartnerVM.ItemModel = VisionAssignment_Select_VisionAssignmentByPartnerModel
        Return (VisionAssignment_Select_VisionAssignmentByPartnerVM)
    End Function

    Public Overloads Async Function GetItemsAsync(Partner As Guid, VisionPeriod As Guid) As Task(Of ServerModelListReplyContext(Of VisionAssignment_Select_VisionAssignmentByPartnerModel))
        ' The whole reply is returned so callers can check Success themselves.
        Dim ServerReply As ServerModelListReplyContext(Of VisionAssignment_Select_VisionAssignmentByPartnerModel) = Await New VisionAssignmentProxy(UseMaster, False).Select_VisionAssignmentByPartnerAsync(Partner, VisionPeriod)
        Await LoadListAsync(ServerReply)
        Return (ServerReply)
    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of VisionAssignment_Select_VisionAssignmentByPartnerModel)) As Task
        If ServerReply.Success Then
            ' Clear the previously loaded list
            VmList.Clear()
            For Each Mdl In ServerReply.ModelList
                Dim VisionAssignment_Select_VisionAssignmentByPartnerVM As New VisionAssignment_Select_VisionAssignmentByPartnerViewModel(Me, True)
                VisionAssignment_Select_VisionAssignmentByPartnerVM.ItemModel = Mdl

                ' Awaited inside the loop, so item loads run one at a time in server order.
                Await VisionAssignment_Select_VisionAssignmentByPartnerVM.InitialiseDataloadAsync
            Next
            RaisePropertyChanged("vmList")
        End If
        ' Runs even when the reply failed, so the earlier items stay and the first one becomes
        ' current.
        RefreshCollectionList(Core.DataEnums.SetCurrentRecordEnum.FIRST_RECORD)
    End Function

End Class
