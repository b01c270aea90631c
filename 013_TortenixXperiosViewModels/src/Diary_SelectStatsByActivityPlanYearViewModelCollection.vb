' Fetches diary statistics for an activity plan year and contact through DiaryProxy, and turns
' each returned model into a view model. GetItemsAsync makes the server call, hands the reply to
' LoadListAsync, then returns that same reply so callers can check Success. LoadListAsync rebuilds
' the list only when the reply succeeded, but always refreshes the collection to its first record.
Option Strict On
Option Explicit On
Option Infer Off
Imports System.Collections.Generic
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.Interfaces.ViewModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Interfaces.ViewModel
Imports Tortenix.Xperios.Models


Public Class Diary_SelectStatsByActivityPlanYearViewModelCollection
    Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of Diary_SelectStatsByActivityPlanYearViewModel)


    Public Sub New()
        MyBase.New()
    End Sub


    ''' <summary>
    ''' Top-level form: there is no updateable parent and this is not a dependency view model.
    ''' Parents are set before InitialiseViewModel and DefineMenuToolBar run.
    ''' </summary>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        ParentUpdateableViewModel = Nothing
        ParentViewModel = Nothing
        IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate ParentViewModel is passed, the updateable parent is used for both.
        If ParentViewModel Is Nothing Then Me.ParentViewModel = ParentUpdateableViewModel Else Me.ParentViewModel = ParentViewModel

        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()

    End Sub

    Public Function Add(ByVal Diary_SelectStatsByActivityPlanYearModel As Diary_SelectStatsByActivityPlanYearModel) As Diary_SelectStatsByActivityPlanYearViewModel
        ' Builds the wrapper the same way LoadListAsync does for server rows.
        Return New Diary_SelectStatsByActivityPlanYearViewModel(Me, True) With {.ItemModel = Diary_SelectStatsByActivityPlanYearModel}
    End Function

    Public Async Function GetItemsAsync(ByVal ActivityPlanYear As Guid, ByVal ContactCategory As Integer, ByVal ContactID As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectStatsByActivityPlanYearModel))

        Dim Dal As DiaryProxy = New DiaryProxy(UseMaster, False)
        Dim ServerReply As ServerModelListReplyContext(Of Diary_SelectStatsByActivityPlanYearModel) = Await Dal.SelectStatsByActivityPlanYearAsync(ActivityPlanYear, ContactCategory, ContactID)

        Await LoadListAsync(ServerReply)     'Set up the list of view models

        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Diary_SelectStatsByActivityPlanYearModel)) As Task

        ' On a failed reply, the previous items stay in VmList. A successful empty reply leaves
        ' the list empty.
        If ServerReply.Success Then
            VmList.Clear()
            For Each Item As Diary_SelectStatsByActivityPlanYearModel In ServerReply.ModelList
                ' Each item's data load is awaited before the next one is created, so items
                ' initialise one at a time in server order.
                Await (New Diary_SelectStatsByActivityPlanYearViewModel(Me, True) With {.ItemModel = Item}).InitialiseDataloadAsync()
            Next

            RaisePropertyChanged("vmList")
        End If

        ' This also runs for failed replies, selecting the first record of whatever list remains.
        RefreshCollectionList(SetCurrentRecordEnum.First)

    End Function

End Class
