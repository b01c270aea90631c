' Fetches, for one teacher's Guid, the evaluee rows from the event delegate proxy and wraps each
' row in an item view model owned by this collection. GetItemsAsync passes the reply to
' LoadListAsync, which rebuilds the list only when the reply succeeded. The constructors set the
' parent view models before InitialiseViewModel and DefineMenuToolBar run.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class EventDelegate_SelectEvalueesByTeacherViewModelCollection
    Inherits ListBaseViewModelCollection(Of EventDelegate_SelectEvalueesByTeacherViewModel)


#Region "ListBaseViewModelCollectionOverrides"

    ''' <summary>
    ''' Builds an item view model with this collection as its owner; this method does not put it
    ''' into VmList itself.
    ''' </summary>
    Public Overloads Function Add(EventDelegate_SelectEvalueesByTeacherModel As EventDelegate_SelectEvalueesByTeacherModel) As EventDelegate_SelectEvalueesByTeacherViewModel
        Return New EventDelegate_SelectEvalueesByTeacherViewModel(Me, True) With {.ItemModel = EventDelegate_SelectEvalueesByTeacherModel}
    End Function

    Public Sub New()
        MyBase.New()
    End Sub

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
        ' When ParentViewModel is omitted, the updateable parent is used for both, so New(p, c)
        ' sets both fields to p.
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

#Region "Methods"

    Public Async Function GetItemsAsync(Teacher As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegate_SelectEvalueesByTeacherModel))
        Dim Response As ServerModelListReplyContext(Of EventDelegate_SelectEvalueesByTeacherModel)


        'Make call to Server
        Response = Await (New EventDelegateProxy(UseMaster, False).SelectEvalueesByTeacherAsync(Teacher))

        'Process Reply

        Await LoadListAsync(Response)

        ' The reply is returned even when Success is false, so callers must check it.
        Return Response

    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of EventDelegate_SelectEvalueesByTeacherModel)) As Task
        ' On a failed reply the current items are kept, and only the current-record refresh below
        ' runs.
        If ServerReply.Success Then
            VmList.Clear()
            For Each item In ServerReply.ModelList
                ' Each item's data load is awaited in turn, so items initialise one after another
                ' in reply order.
                Await (New EventDelegate_SelectEvalueesByTeacherViewModel(Me, True) With {.ItemModel = item}).InitialiseDataloadAsync()
            Next
            RaisePropertyChanged("vmList")
        End If
        Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
    End Function

#End Region


End Class
