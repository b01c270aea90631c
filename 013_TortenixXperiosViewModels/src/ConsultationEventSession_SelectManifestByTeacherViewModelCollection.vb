' Loads and holds the per-teacher consultation session manifest rows as view models. GetItemsAsync
' fetches the rows for one event and teacher through the session proxy. LoadListAsync then
' rebuilds the list from a successful reply. The constructors set the parent links before calling
' InitialiseViewModel and DefineMenuToolBar.
Imports Tortenix.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.DataEnums

Public Class ConsultationEventSession_SelectManifestByTeacherViewModelCollection
    Inherits ListBaseViewModelCollection(Of ConsultationEventSession_SelectManifestByTeacherViewModel)

    Public Sub New()
        MyBase.New()

    End Sub

    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        MyBase.New()

        ' With only a container parent, both updateable parent links are cleared and the
        ' collection is marked as not a dependency.
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False

        Me.ParentContainerViewModel = ParentContainerViewModel

        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()

    End Sub

    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel,
                   ParentContainerViewModel As IContainerViewModel,
                   Optional ParentViewModel As IUpdateableViewModel = Nothing)
        MyBase.New()

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate parent is passed, the updateable parent also serves as the parent view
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

    Public Function Add(ConsultationEventSession_SelectManifestByTeacherModel As ConsultationEventSession_SelectManifestByTeacherModel) As ConsultationEventSession_SelectManifestByTeacherViewModel

        ' Unlike the rows built in LoadListAsync, this row gets no data load before it is
        ' returned.
        Dim NewViewModel As New ConsultationEventSession_SelectManifestByTeacherViewModel(Me, True)

        NewViewModel.ItemModel = ConsultationEventSession_SelectManifestByTeacherModel

        Return NewViewModel

    End Function

    Public Async Function GetItemsAsync(ConsultationEvent As Guid, TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of ConsultationEventSession_SelectManifestByTeacherModel))

        Dim ServerReply As ServerModelListReplyContext(Of ConsultationEventSession_SelectManifestByTeacherModel) = Await New Tortenix.Xperios.DataProxy.ConsultationEventSessionProxy(Me.UseMaster) _
                                                                                                                        .SelectManifestByTeacherAsync(ConsultationEvent, TeacherID)

        ' The reply is returned whatever its outcome, so callers can check Success themselves.
        Await LoadListAsync(ServerReply)

        Return ServerReply

    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ConsultationEventSession_SelectManifestByTeacherModel)) As Task

        ' On a failed reply, the existing rows are kept.
        If ServerReply.Success Then

            Me.VmList.Clear()

            For Each result As ConsultationEventSession_SelectManifestByTeacherModel In ServerReply.ModelList

                ' Each row's data load is awaited before the next row starts, so rows initialise
                ' one at a time in server order.
                Await New ConsultationEventSession_SelectManifestByTeacherViewModel(Me, True) With {.ItemModel = result}.InitialiseDataloadAsync()

            Next

            RaisePropertyChanged("vmList")

        End If

        ' This runs even after a failed reply, so the current record always resets to the first
        ' one.
        Me.RefreshCollectionList(SetCurrentRecordEnum.FirstRecord)

    End Function

End Class
