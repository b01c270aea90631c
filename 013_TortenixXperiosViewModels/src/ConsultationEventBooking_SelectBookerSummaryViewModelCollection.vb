' Loads the ConsultationEventBooking_SelectBookerSummaryModel records for one consultation event
' session Guid through the booking data proxy into VmList. GetItemsAsync fetches them,
' LoadListAsync rebuilds the list, and the reply is handed back to the caller. Item view models
' attach themselves to VmList when they are constructed with Attach True.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels


Public Class ConsultationEventBooking_SelectBookerSummaryViewModelCollection
    Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of ConsultationEventBooking_SelectBookerSummaryViewModel)

#Region "  Public Event Handlers. "
    Public Sub New()
        'Default parent becomes the Dialogue...
    End Sub

    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        'This is a top level view Model...
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing

        IsDependancyViewModel = False

        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
        DefineMenuToolBar()

    End Sub

    Public Sub New(ByVal ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel,
                   ByVal ParentContainerViewModel As IContainerViewModel,
                   Optional ByVal ParentViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel

        ' Omitting ParentViewModel makes it the same object as ParentUpdateableViewModel.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Overloads Function Add(ByVal ConsultationEventBooking_SelectBookerSummaryModel As ConsultationEventBooking_SelectBookerSummaryModel) As ConsultationEventBooking_SelectBookerSummaryViewModel
        ' The item joins VmList inside its constructor. ItemModel is assigned only afterwards by
        ' the object initializer, and no data load is started here.
        Return New ConsultationEventBooking_SelectBookerSummaryViewModel(Me, True) With {.ItemModel = ConsultationEventBooking_SelectBookerSummaryModel}
    End Function

    Public Async Function GetItemsAsync(ByVal ConsultationEventSession As System.Guid) As Task(Of ServerModelListReplyContext(Of ConsultationEventBooking_SelectBookerSummaryModel))
        ' Each call builds a new proxy with this collection's UseMaster setting.
        Dim ServerReply = Await (New Xperios.DataProxy.ConsultationEventBookingProxy(UseMaster, False)).SelectBookerSummaryAsync(ConsultationEventSession)
        Await Me.LoadListAsync(ServerReply)
        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ConsultationEventBooking_SelectBookerSummaryModel)) As Task

        ' A failed reply leaves VmList untouched. On success the list is cleared and refilled one
        ' awaited item at a time in ModelList order.
        If ServerReply.Success Then
            Call Me.VmList.Clear()
            For Each Model As ConsultationEventBooking_SelectBookerSummaryModel In ServerReply.ModelList
                Await (New ConsultationEventBooking_SelectBookerSummaryViewModel(Me, True) With {.ItemModel = Model}).InitialiseDataloadAsync()
            Next
            Me.RaisePropertyChanged("vmList")
        End If
        ' This also runs after a failed load and selects the first record of the unchanged list.
        Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SetFirstRecord)
    End Function

#End Region '=== Public Event Handlers ===

End Class 'ConsultationEventBooking_SelectBookerSummaryCollection
