' Fetches the request-change event models for one request event Guid and wraps each in an item
' view model that receives this collection in its constructor. GetItemsAsync gets the server reply
' and passes it to LoadListAsync. LoadListAsync rebuilds the list only when the reply succeeded,
' then always moves the current record to the first entry. The constructors record the parent view
' models before InitialiseViewModel and DefineMenuToolBar run.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnumsMethodExtensions
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class SLARequestChangeEvent_SelectByRequestChangeViewModelCollection
    Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of SLARequestChangeEvent_SelectByRequestChangeViewModel)

#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' This container-only constructor clears both updateable parents and marks the view model as
    ''' not a dependency.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        MyBase.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel,
                   ParentContainerViewModel As IContainerViewModel,
                   Optional ParentViewModel As IUpdateableViewModel = Nothing)

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate parent is passed, the updateable parent also serves as ParentViewModel.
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

    Public Function Add(SLARequestChangeEvent_SelectByRequestChangeModel As SLARequestChangeEvent_SelectByRequestChangeModel) As SLARequestChangeEvent_SelectByRequestChangeViewModel
        ' Builds an item view model over the given model, but nothing here touches VmList
        ' directly.
        Return New SLARequestChangeEvent_SelectByRequestChangeViewModel(Me, True) With {.ItemModel = SLARequestChangeEvent_SelectByRequestChangeModel}
    End Function

    Public Async Function GetItemsAsync(SLARequestEvent As Guid) As Task(Of Core.ServerModelListReplyContext(Of SLARequestChangeEvent_SelectByRequestChangeModel))
        Dim ServerReply As Core.ServerModelListReplyContext(Of SLARequestChangeEvent_SelectByRequestChangeModel)

        ' The reply is returned even when Success is false, so the caller can inspect the failure.
        ServerReply = Await New SLARequestChangeEventProxy(UseMaster, False).SelectByRequestChangeAsync(SLARequestEvent)
        Await LoadListAsync(ServerReply)

        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ServerReply As Core.ServerModelListReplyContext(Of SLARequestChangeEvent_SelectByRequestChangeModel)) As Task

        ' On a failed reply the existing items are kept rather than cleared.
        If ServerReply.Success Then
            VmList.Clear()
            For Each Item In ServerReply.ModelList
                ' Each item's data load is awaited before the next item view model is created, so
                ' items load one at a time.
                Await New SLARequestChangeEvent_SelectByRequestChangeViewModel(Me, True) With {.ItemModel = Item}.InitialiseDataloadAsync
            Next
            RaisePropertyChanged("vmList")
        End If
        ' This also runs on failure, re-selecting the first record of whatever list remains.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)

    End Function


#End Region

End Class
