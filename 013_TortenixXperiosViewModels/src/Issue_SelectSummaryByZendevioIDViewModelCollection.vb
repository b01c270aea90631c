' Turns the issue summaries returned for a contact and a raised-by ID into a list of child view
' models. GetItemsAsync asks the issue proxy for the models, passes the reply to LoadListAsync and
' hands that same reply back to the caller. LoadListAsync clears and rebuilds the list only on
' success, then refreshes the collection at its first record. The constructors that take parents
' set those links before calling InitialiseViewModel and DefineMenuToolBar.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class Issue_SelectSummaryByZendevioIDViewModelCollection
    Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of Tortenix.Xperios.ViewModels.Issue_SelectSummaryByZendevioIDViewModel)

    ''' <summary>
    ''' Sets no parent links and skips InitialiseViewModel and DefineMenuToolBar, unlike the other
    ''' two constructors.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel)
        MyBase.New()

        'While setting the parent control is possible and permitted, under normal circumstances it should be null
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False

        Me.ParentContainerViewModel = ParentContainerViewModel

        Call InitialiseViewModel()
        Call DefineMenuToolBar()
    End Sub

    Public Sub New(ByVal ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel, ByVal ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel, Optional ByVal ParentViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel = Nothing)
        MyBase.New()

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When ParentViewModel is omitted, the updateable parent also serves as the parent view
        ' model.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        Me.ParentContainerViewModel = ParentContainerViewModel

        Call InitialiseViewModel()
        Call DefineMenuToolBar()
    End Sub

    Public Overloads Function Add(ByVal Issue_SelectSummaryByZendevioIDModel As Tortenix.Xperios.Models.Issue_SelectSummaryByZendevioIDModel) As Issue_SelectSummaryByZendevioIDViewModel
        ' The new view model gets this collection as its parent and True as its second argument,
        ' the same construction LoadListAsync uses.
        Return New Issue_SelectSummaryByZendevioIDViewModel(Me, True) With {.ItemModel = Issue_SelectSummaryByZendevioIDModel}
    End Function

    ''' <summary>
    ''' Refreshing a single modified item does nothing for this collection.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
    End Sub

    Public Overloads Async Function GetItemsAsync(ByVal ContactID As System.Guid, ByVal RaisedByZendevioID As System.Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.Issue_SelectSummaryByZendevioIDModel))
        ' A new proxy is made for each call, and the reply is returned even when Success is false
        ' so callers can check it.
        Dim ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.Issue_SelectSummaryByZendevioIDModel) = Await New Tortenix.Xperios.DataProxy.IssueProxy(Me.UseMaster, False).SelectSummaryByZendevioIDAsync(ContactID, RaisedByZendevioID)
        Await Me.LoadListAsync(ServerReply)

        Return ServerReply
    End Function

    Private Overloads Async Function LoadListAsync(ByVal ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.Issue_SelectSummaryByZendevioIDModel)) As Task
        If ServerReply.Success Then
            Me.VmList.Clear()

            For Each itm As Tortenix.Xperios.Models.Issue_SelectSummaryByZendevioIDModel In ServerReply.ModelList
                ' Each item's data load is awaited before the next item is built, so items load
                ' one at a time in reply order.
                Await (New Tortenix.Xperios.ViewModels.Issue_SelectSummaryByZendevioIDViewModel(Me, True) With {.ItemModel = itm}).InitialiseDataloadAsync()
            Next
            Call Me.RaisePropertyChanged("vmList")
        End If

        ' This runs even after a failed reply, when the previous list is left as it was.
        Call Me.RefreshCollectionList(Tortenix.Xperios.Core.DataEnums.SetCurrentRecordEnum.First)
    End Function

End Class
