Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Core.DataEnums

''' <summary>
''' List of view models for the task result breakdown of one activity plan year, filled by
''' GetItemsAsync.
''' </summary>
Public Class Diary_SelectTaskResultBreakdownByActivityPlanYearViewModelCollection : Inherits ListBaseViewModelCollection(Of Diary_SelectTaskResultBreakdownByActivityPlanYearViewModel)

#Region " Constructors "

    ''' <summary>
    ''' Loads a new empty collection.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Loads a new empty collection. (Use when the parent is a container viewmodel).
    ''' </summary>
    ''' <param name="ParentContainerViewModel">The parent viewmodel.</param>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        MyBase.New()
        ' A container parent has no updateable parent, so changes in this collection mark no
        ' parent view model as updated.
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Loads a new empty collection. 
    ''' </summary>
    ''' <param name="ParentUpdateableViewModel">The viewmodel to mark as updated, when changes occur to this collection.</param>
    ''' <param name="ParentContainerViewModel">The parent the viewmodel belongs to.</param>
    ''' <param name="ParentViewModel">The parent viewmodel.</param>
    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
        MyBase.New()
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate parent view model is passed, the updateable parent also serves as the
        ' parent view model.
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

    Public Overloads Function Add(Diary_SelectTaskResultBreakdownByActivityPlanYearModel As Diary_SelectTaskResultBreakdownByActivityPlanYearModel) As Diary_SelectTaskResultBreakdownByActivityPlanYearViewModel
        ' The item constructor with Attach True adds the item to VmList, so the returned item is
        ' already in the list.
        Return New Diary_SelectTaskResultBreakdownByActivityPlanYearViewModel(Me, True) With {.ItemModel = Diary_SelectTaskResultBreakdownByActivityPlanYearModel}
    End Function

    ''' <summary>
    ''' Get items by the SelectByActivityPlanYear stored procedure.
    ''' </summary>
    ''' <param name="ActivityPlanYear">The ActivityPlanYear parameter.</param>
    Public Async Function GetItemsAsync(ActivityPlanYear As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectTaskResultBreakdownByActivityPlanYearModel))
        ' The reply is returned even when the call fails, so the caller can check Success.
        Dim ServerReply = Await New Tortenix.Xperios.DataProxy.DiaryProxy(UseMaster, False).SelectTaskResultBreakdownByActivityPlanYearAsync(ActivityPlanYear)
        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function

    ''' <summary>
    ''' Loads the viewmodel list from the server reply.
    ''' </summary>
    ''' <param name="ServerReply">The server reply holding the models.</param>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Diary_SelectTaskResultBreakdownByActivityPlanYearModel)) As Task
        If ServerReply.Success Then
            ' The list is only cleared on success; a failed reply keeps the previously loaded
            ' items.
            VmList.Clear()
            For Each Model As Diary_SelectTaskResultBreakdownByActivityPlanYearModel In ServerReply.ModelList
                ' Each attached item adds itself to VmList in its constructor, so there is no
                ' explicit Add here.
                Await (New Diary_SelectTaskResultBreakdownByActivityPlanYearViewModel(Me, True) With {.ItemModel = Model}).InitialiseDataloadAsync()
            Next
            RaisePropertyChanged("vmList")
        End If
        ' This runs whether or not the load succeeded, so the current record is reset to the first
        ' item either way.
        RefreshCollectionList(SetCurrentRecordEnum.First)
    End Function

End Class
