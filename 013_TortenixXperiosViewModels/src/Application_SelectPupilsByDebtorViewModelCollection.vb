' Loads the pupils linked to one debtor into a bindable list. GetItemsAsync calls
' ApplicationProxy.SelectPupilsByDebtorAsync with the debtor id, and LoadListAsync turns each
' returned model into an attached item view model. The constructors set the parent links before
' base initialisation and menu setup run.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Public Class Application_SelectPupilsByDebtorViewModelCollection
    Inherits ListBaseViewModelCollection(Of Application_SelectPupilsByDebtorViewModel)

    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        MyBase.New()
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel

        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()
    End Sub

    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel,
                   ByVal ParentContainerViewModel As IContainerViewModel,
                   Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
        MyBase.New()
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate parent is given, the updateable parent also serves as the parent view
        ' model.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel

        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()
    End Sub
    ''' <summary>
    ''' The item is created with Attach True and its model is set by the initializer. Add itself
    ''' never touches VmList.
    ''' </summary>
    Public Function Add(Application_SelectPupilsByDebtorModel As Application_SelectPupilsByDebtorModel) As Application_SelectPupilsByDebtorViewModel
        Dim Rtn As New Application_SelectPupilsByDebtorViewModel(Me, True) With {
            .ItemModel = Application_SelectPupilsByDebtorModel
        }
        Return Rtn
    End Function
    Public Async Function GetItemsAsync(Debtor As Guid) As Task(Of ServerModelListReplyContext(Of Application_SelectPupilsByDebtorModel))
        ' The reply is loaded into the list first and then returned unchanged, so callers can
        ' inspect Success and the model list.
        Dim ServerReply As ServerModelListReplyContext(Of Application_SelectPupilsByDebtorModel) = Await New ApplicationProxy(UseMaster, False).SelectPupilsByDebtorAsync(Debtor)
        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Application_SelectPupilsByDebtorModel)) As Task

        ' A failed reply keeps the current items; the list is refreshed either way.
        If ServerReply.Success = True Then
            VmList.Clear()
            For Each ItemModel In ServerReply.ModelList
                ' No item is added here explicitly, so the items reach VmList through the attached
                ' constructor. Each InitialiseDataloadAsync is awaited in turn, in reply order.
                Await New Application_SelectPupilsByDebtorViewModel(Me, True) With {
                    .ItemModel = ItemModel
                }.InitialiseDataloadAsync()
            Next
            RaisePropertyChanged("vmList")
        End If
        Me.RefreshCollectionList(SetCurrentRecordEnum.CurrentReset)
    End Function
End Class
