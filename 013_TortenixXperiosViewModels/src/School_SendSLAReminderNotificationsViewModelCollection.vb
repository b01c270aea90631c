' Holds the list of SLA reminder-notification view models for a school. GetItemsAsync asks
' SchoolProxy for the reminder notifications, then LoadListAsync rebuilds the list from the reply
' and raises change notifications so bound views refresh. Both full constructors set the parent
' links before calling InitialiseViewModel and DefineMenuToolBar, so those two steps can read the
' parents. The parameterless constructor sets nothing and runs neither step.
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy

Public Class School_SendSLAReminderNotificationsViewModelCollection
    Inherits ListBaseViewModelCollection(Of School_SendSLAReminderNotificationsViewModel)

    Sub New()

    End Sub

    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        MyBase.New()
        ' Used from a container alone, so both parent links are cleared and the collection is
        ' marked as not a dependency view model.
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        MyBase.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()
    End Sub

    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        MyBase.New()
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate ParentViewModel is passed, the updateable parent fills both parent
        ' roles.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()
    End Sub

    Overloads Function Add(School_SendSLAReminderNotificationsModel As Models.School_SendSLAReminderNotificationsModel) As School_SendSLAReminderNotificationsViewModel

        ' Built with this collection as owner and the given model as ItemModel, then returned to
        ' the caller.
        Dim vm As New School_SendSLAReminderNotificationsViewModel(Me, True) With
            {
                .ItemModel = School_SendSLAReminderNotificationsModel
            }

        Return vm
    End Function

    Overloads Async Function GetItemsAsync() As Task(Of Core.ServerModelListReplyContext(Of Models.School_SendSLAReminderNotificationsModel))

        Dim repProxy As New SchoolProxy(Me.UseMaster, False)

        Dim sr = Await repProxy.SendSLAReminderNotificationsAsync()

        Await Me.LoadListAsync(sr)

        ' The reply is returned even when Success is False, so callers can check it; in that case
        ' the list keeps its previous contents.
        Return sr

    End Function

    Private Async Function LoadListAsync(ServerReply As Core.ServerModelListReplyContext(Of Models.School_SendSLAReminderNotificationsModel)) As Task

        If ServerReply.Success = False Then Exit Function

        ' Old entries are cleared only after a successful reply, so a failed call never empties
        ' the list.
        Me.VmList.Clear()
        For Each sm As Models.School_SendSLAReminderNotificationsModel In ServerReply.ModelList
            Dim vm As New School_SendSLAReminderNotificationsViewModel(Me, True) With
                {
                    .ItemModel = sm
                }
            ' Each item is awaited before the next one is built, so items load one at a time
            ' rather than in parallel.
            Await vm.InitialiseDataloadAsync()
        Next sm

        Me.RaisePropertyChanged(NameOf(VmList))
        Me.RefreshCollectionList()

    End Function

End Class
