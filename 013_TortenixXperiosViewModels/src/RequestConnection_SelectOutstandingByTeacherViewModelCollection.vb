' Wraps one teacher's outstanding connection requests as a collection of view models.
' GetItemsAsync fetches them through the request connection data proxy. LoadListAsync then
' rebuilds the list from a successful reply and resets the current record to the first. Both
' constructors that take parameters need a container view model, and they call InitialiseViewModel
' before DefineMenuToolBar.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Public Class RequestConnection_SelectOutstandingByTeacherViewModelCollection
    Inherits ListBaseViewModelCollection(Of RequestConnection_SelectOutstandingByTeacherViewModel)

    Public Sub New()
    End Sub

    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        ' Standalone use: there is no updateable parent, and the collection is not a dependency.
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel 'Mandatory
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel 'Mandatory
        ' If no separate ParentViewModel is passed, the updateable parent fills both roles.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel 'Mandatory
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Function Add(RequestConnection_SelectOutstandingByTeacherModel As Models.RequestConnection_SelectOutstandingByTeacherModel) As RequestConnection_SelectOutstandingByTeacherViewModel

        Add = New RequestConnection_SelectOutstandingByTeacherViewModel(Me, True) With {.ItemModel = RequestConnection_SelectOutstandingByTeacherModel}

    End Function

    ''' <summary>
    ''' The server reply is also returned, so a caller can check Success or read the models once the
    ''' list is loaded.
    ''' </summary>
    Public Async Function GetItemsAsync(TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of Models.RequestConnection_SelectOutstandingByTeacherModel))
        Dim ServerReply = Await New DataProxy.RequestConnectionProxy(Me.UseMaster, False).SelectOutstandingByTeacherAsync(TeacherID)
        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Models.RequestConnection_SelectOutstandingByTeacherModel)) As Task
        If ServerReply.Success Then
            ' The list is cleared only on success, so a failed reply leaves the previous items in
            ' place.
            VmList.Clear()
            For Each Model In ServerReply.ModelList
                Dim ViewModel = New RequestConnection_SelectOutstandingByTeacherViewModel(Me, True) With {.ItemModel = Model}
                ' Each item's data load is awaited before the next model is wrapped, so items load
                ' one at a time.
                Await ViewModel.InitialiseDataloadAsync()
            Next
            RaisePropertyChanged("vmList")
        End If
        ' This runs whether or not the reply succeeded.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
    End Function

End Class
