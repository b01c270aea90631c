Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Public Class ConsultationEventSession_SelectBookingDataViewModelCollection
    Inherits ListBaseViewModelCollection(Of ConsultationEventSession_SelectBookingDataViewModel)

    Public Sub New()

    End Sub

    ' Main New() used by this design:
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        ' There is no parent Updateable ViewModel:
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel

        Me.InitialiseViewModel()

        Me.DefineMenuToolBar()
    End Sub

    ' Alternate New() used if this ViewModelCollection is a Child Collection of a parent Updateable ViewModel:
    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        If ParentViewModel Is Nothing Then
            ' When no separate parent is given, the updateable parent also serves as
            ' ParentViewModel.
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel

        Me.InitialiseViewModel()

        Me.DefineMenuToolBar()
    End Sub

    ' This sub creates a new ConsultationEventSession_SelectBookingDataViewModel from a ConsultationEventSession_SelectBookingDataModel.
    ' This is used when ConsultationEventSession_SelectBookingDataModel is being created as a child of another model where the creation
    ' of ConsultationEventSession_SelectBookingDataModels are managed by a parent model:
    Public Function Add(ByVal ConsultationEventSession_SelectBookingDataModel As Xperios.Models.ConsultationEventSession_SelectBookingDataModel) As ConsultationEventSession_SelectBookingDataViewModel
        ' The constructor attaches the new item to VmList, so the returned view model is already
        ' in the list.
        Return New ConsultationEventSession_SelectBookingDataViewModel(Me, True) With {.ItemModel = ConsultationEventSession_SelectBookingDataModel}
    End Function

    Public Async Function GetItemsAsync(ByVal ConsultationEventSession As Guid) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of Xperios.Models.ConsultationEventSession_SelectBookingDataModel))
        Dim serverListReply As ServerModelListReplyContext(Of Xperios.Models.ConsultationEventSession_SelectBookingDataModel) = Await New Xperios.DataProxy.ConsultationEventSessionProxy(Me.UseMaster, False).SelectBookingDataAsync(ConsultationEventSession)

        ' The reply is returned whether or not it succeeded, so callers must check Success
        ' themselves.
        Await Me.LoadListAsync(serverListReply)

        Return serverListReply
    End Function

    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Xperios.Models.ConsultationEventSession_SelectBookingDataModel)) As Threading.Tasks.Task
        ' A failed reply leaves the current list untouched rather than emptying it.
        If Not ServerReply.Success Then Return

        ' Each item constructed below adds itself to VmList, so clearing first keeps a reload from
        ' duplicating rows.
        Me.VmList.Clear()

        For Each itemModel As Xperios.Models.ConsultationEventSession_SelectBookingDataModel In ServerReply.ModelList
            ' Create the item's view model and initialise it:
            Dim vm As ConsultationEventSession_SelectBookingDataViewModel = New ConsultationEventSession_SelectBookingDataViewModel(Me, True) With {.ItemModel = itemModel}
            ' Items are initialised one at a time, each awaited before the next is created.
            Await vm.InitialiseDataloadAsync()
        Next

        RaisePropertyChanged(NameOf(VmList))

        Me.RefreshCollectionList()
    End Function
End Class
