Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Public Class IssueEvent_SelectIssueEventsByIssueViewModelCollection
    Inherits ListBaseViewModelCollection(Of IssueEvent_SelectIssueEventsByIssueViewModel)

    ' empty constructor

    Public Sub New()

        ' empty constructor
    End Sub

    ' constructor that creates the viewModel when passed  parent viewmodel which is both the parent updateate viewmodel and the parent container viewmodel 
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        ' This constructor has no updateable parent, so the collection is not a dependency of one.
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()
    End Sub

    ' constructor that creates the viewModel when passed  parent updateate viewmodel and parent container viewmodel 
    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel

        ' If no separate parent is given, the updateable parent is also used as the parent view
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

    Public Function Add(ByVal IssueEvent_SelectIssueEventsByIssueModel As IssueEvent_SelectIssueEventsByIssueModel) As IssueEvent_SelectIssueEventsByIssueViewModel
        Return New IssueEvent_SelectIssueEventsByIssueViewModel(Me, True) With {.ItemModel = IssueEvent_SelectIssueEventsByIssueModel}
    End Function

    ' filter the collection on ISSUE_ID.
    Public Async Function GetItemsAsync(ByVal IssueID As Guid) As Task(Of ServerModelListReplyContext(Of IssueEvent_SelectIssueEventsByIssueModel))
        Dim serverReply As ServerModelListReplyContext(Of IssueEvent_SelectIssueEventsByIssueModel)

        serverReply = Await New IssueEventProxy(Me.UseMaster, False).SelectIssueEventsByIssueAsync(IssueID)

        Await Me.LoadListAsync(ServerReply:=serverReply)

        ' The reply is returned so the caller can check Success, since a failure leaves the list
        ' unchanged.
        Return serverReply

    End Function

    ' load all the vm record un the viewmodel collection
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of IssueEvent_SelectIssueEventsByIssueModel)) As Task

        ' On a failed reply the old items stay in the list, but the refresh below still runs.
        If ServerReply.Success Then

            'clear the list so we start again
            Me.vmList.Clear()

            For Each row In DirectCast(ServerReply, ServerModelListReplyContext(Of IssueEvent_SelectIssueEventsByIssueModel)).ModelList

                Dim issueEvent_SelectIssueEventsByIssueViewModel As New IssueEvent_SelectIssueEventsByIssueViewModel(Me, True) With {.ItemModel = row}

                ' Items are loaded one at a time, in the order the service returned them.
                Await issueEvent_SelectIssueEventsByIssueViewModel.InitialiseDataloadAsync()

            Next

            ' Raised once, after every item has loaded, rather than per item.
            RaisePropertyChanged(NameOf(vmList))

        End If

        Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Default)
    End Function

End Class
