' Holds the session-number view models for one activity plan year and fills them from the server.
' GetItemsAsync asks a DiaryProxy for the rows. LoadListAsync then replaces the list contents,
' creating each item attached to this collection and running its data-load initialisation. The
' reply is returned so callers can check whether the call succeeded.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.DataProxy

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Public Class Diary_SelectTermStartSessionNoByActivityPlanYearViewModelCollection
    Inherits ListBaseViewModelCollection(Of Diary_SelectTermStartSessionNoByActivityPlanYearViewModel)


    ''' <summary>
    ''' Performs no initialisation; the design-mode sample item uses this form.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        ' Container-only form: there is no updateable parent and the collection is not a
        ' dependency.
        ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, _
                            ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate ParentViewModel is given, the updateable parent doubles as it.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Overloads Function Add(Diary_SelectTermStartSessionNoByActivityPlanYearModel As Diary_SelectTermStartSessionNoByActivityPlanYearModel) As Diary_SelectTermStartSessionNoByActivityPlanYearViewModel
        ' The constructor already attaches the item to VmList, so only the model needs assigning
        ' here.
        Dim vm As New Diary_SelectTermStartSessionNoByActivityPlanYearViewModel(Me, True)
        vm.ItemModel = Diary_SelectTermStartSessionNoByActivityPlanYearModel
        Return vm
    End Function

    Public Async Function GetItemsAsync(ActivityPlanYear As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectTermStartSessionNoByActivityPlanYearModel))
        Dim ServerReply As ServerModelListReplyContext(Of Diary_SelectTermStartSessionNoByActivityPlanYearModel) = Await (New DiaryProxy(UseMaster, False)).SelectTermStartSessionNoByActivityPlanYearAsync(ActivityPlanYear)
        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Diary_SelectTermStartSessionNoByActivityPlanYearModel)) As Task
        ' On failure the existing items are kept unchanged.
        If ServerReply.Success Then
            VmList.Clear()
            For Each Diary_SelectTermStartSessionNoByActivityPlanYearModel In ServerReply.ModelList
                Dim newViewModel As New Diary_SelectTermStartSessionNoByActivityPlanYearViewModel(Me, True) ' Auto adds into the collection if attach = true
                newViewModel.ItemModel = Diary_SelectTermStartSessionNoByActivityPlanYearModel
                ' Items are initialised one at a time, in reply order.
                Await newViewModel.InitialiseDataloadAsync
            Next
            RaisePropertyChanged("vmList")
        End If
        ' The refresh runs on both success and failure and leaves the current record where it was.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.DoNotChange)
    End Function

End Class
