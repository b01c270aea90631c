' Holds the pupil-summary view models for one group member, filled from a server reply. Each
' constructor sets the parent links before calling InitialiseViewModel and DefineMenuToolBar.
' GetItemsAsync fetches the models through the group member proxy and hands the reply to
' LoadListAsync, which rebuilds the list and then refreshes the collection.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Zendevio.ViewModels
Imports Tortenix.Xperios.Models

Public Class GroupMember_SelectPupilSummaryViewModelCollection
    Inherits ListBaseViewModelCollection(Of GroupMember_SelectPupilSummaryViewModel)

#Region "Constructors"
    Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Used when there is only a container parent: both updateable parent links are cleared and the
    ''' collection is not marked as a dependency.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        MyBase.New()
        ParentUpdateableViewModel = Nothing
        ParentViewModel = Nothing
        IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel,
                   ParentContainerViewModel As IContainerViewModel,
                   Optional ParentViewModel As IUpdateableViewModel = Nothing)
        MyBase.New()
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate ParentViewModel is given, it falls back to ParentUpdateableViewModel.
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

    Public Function Add(GroupMember_SelectPupilSummaryModel As GroupMember_SelectPupilSummaryModel) As GroupMember_SelectPupilSummaryViewModel
        ' The model is assigned, but InitialiseDataloadAsync is not awaited here, unlike in
        ' LoadListAsync.
        Return New GroupMember_SelectPupilSummaryViewModel(Me, True) With {.ItemModel = GroupMember_SelectPupilSummaryModel}
    End Function

#Region "Load Data"

    ''' <summary>
    '''  Load a filtered list of GroupMember in  GroupMember_SelectPupilSummaryViewModels
    ''' </summary>
    ''' <returns></returns>
    Public Async Function GetItemsAsync(GroupMember As Guid) As Task(Of ServerModelListReplyContext(Of GroupMember_SelectPupilSummaryModel))

        Dim ServerReply = Await New DataProxy.GroupMemberProxy(UseMaster, False).SelectPupilSummaryAsync(GroupMember)
        ' The list is loaded before the reply is returned, so the caller can inspect Success after
        ' the collection is updated.
        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function
#End Region

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of GroupMember_SelectPupilSummaryModel)) As Task
        If ServerReply.Success Then
            ' The list is cleared only when the reply succeeds; a failed reply leaves the earlier
            ' items in place.
            VmList.Clear()

            For Each Item In ServerReply.ModelList
                ' Items are initialised one at a time, in reply order, each awaited before the
                ' next.
                Dim Buffer = Await New GroupMember_SelectPupilSummaryViewModel(Me, True) With {.ItemModel = Item}.
                            InitialiseDataloadAsync()

            Next
            RaisePropertyChanged(NameOf(vmList))
        End If
        ' The refresh runs even after a failed reply, selecting the last record.
        RefreshCollectionList(SetCurrentRecordEnum.LastRecord)
    End Function
End Class
