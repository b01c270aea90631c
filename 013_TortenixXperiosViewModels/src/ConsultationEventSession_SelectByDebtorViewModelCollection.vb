' Fetches the consultation event sessions for one debtor through ConsultationEventSessionProxy and
' turns each returned model into a ConsultationEventSession_SelectByDebtorViewModel owned by this
' collection. GetItemsAsync is the entry point: it awaits the server reply, hands it to
' LoadListAsync, then returns the reply so the caller can inspect it. LoadListAsync rebuilds the
' list only on success but always refreshes the current record afterwards.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.Tools.CoreTools
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class ConsultationEventSession_SelectByDebtorViewModelCollection
    Inherits ListBaseViewModelCollection(Of ConsultationEventSession_SelectByDebtorViewModel)

#Region "Constructors/Destructors..."

    ''' <summary>
    ''' Calls only the base constructor; unlike the other overloads it sets no parents and does not
    ''' run InitialiseViewModel or DefineMenuToolBar.
    ''' </summary>
    Public Sub New()
        MyBase.new()
    End Sub

    Public Sub New(
        ByVal ParentContainerViewModel As IContainerViewModel)

        'Initialise the base viewmodel components...
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        MyBase.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Sub New(
        ByVal ParentUpdateableViewModel As IUpdateableViewModel,
        ByVal ParentContainerViewModel As IContainerViewModel,
        Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)

        'Initialise the base viewmodel components...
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

#End Region

#Region "Collection Maintenance..."

    Public Overloads Function Add(ByVal ConsultationEventSession_SelectByDebtorModel As ConsultationEventSession_SelectByDebtorModel) As ConsultationEventSession_SelectByDebtorViewModel

        ' The new view model is bound to the given model and returned; VmList is not touched in
        ' this method.
        Dim tmpConsultationEventSession_SelectByDebtorViewModel As New ConsultationEventSession_SelectByDebtorViewModel(Me, True) With {.ItemModel = ConsultationEventSession_SelectByDebtorModel}

        Return (tmpConsultationEventSession_SelectByDebtorViewModel)
    End Function

    Public Async Function GetItemsAsync(Debtor As Guid) As Task(Of ServerModelListReplyContext(Of ConsultationEventSession_SelectByDebtorModel))

        Dim tmpServerReply As ServerModelListReplyContext(Of ConsultationEventSession_SelectByDebtorModel)
        tmpServerReply = Await New ConsultationEventSessionProxy(UseMaster, False).SelectByDebtorAsync(Debtor)
        Await LoadListAsync(tmpServerReply)

        Return (tmpServerReply)
    End Function

    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ConsultationEventSession_SelectByDebtorModel)) As Task

        ' On a failed reply VmList is kept as it was, yet RefreshCollectionList below still runs.
        If ServerReply.Success = True Then

            'Clear the Collection ad start again
            VmList.Clear()

            'Load results in collection
            For Each tmpItemModel In ServerReply.ModelList

                ' Each item finishes its data load before the next is created, so items initialise
                ' one at a time in reply order.
                Await New ConsultationEventSession_SelectByDebtorViewModel(Me, True) With {.ItemModel = tmpItemModel}.InitialiseDataloadAsync
            Next

            RaisePropertyChanged("vmList")
        End If

        RefreshCollectionList(SetCurrentRecordEnum.SetToFirst)
    End Function

#End Region

End Class
