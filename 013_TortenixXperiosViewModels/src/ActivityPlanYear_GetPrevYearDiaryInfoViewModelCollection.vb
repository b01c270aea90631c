' Holds the diary-information item view models fetched from the server for one activity plan year.
' GetItemsAsync queries the activity-plan-year proxy with the given Guid, rebuilds the list from
' the reply and hands that reply back to the caller. Both parented constructors also define the
' menu and tool bars after the default UI strings are set up.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class ActivityPlanYear_GetPrevYearDiaryInfoViewModelCollection
    Inherits ListBaseViewModelCollection(Of ActivityPlanYear_GetPrevYearDiaryInfoViewModel)

#Region " Methods - construction / initialisation "

    ''' <summary>
    ''' The parameterless form only runs the base constructor; it sets no parents, initialises no UI
    ''' strings and defines no tool bars.
    ''' </summary>
    Public Sub New()

        MyBase.New()

    End Sub

    Public Sub New(ParentContainerViewModel As IContainerViewModel)

        ParentUpdateableViewModel = Nothing
        ParentViewModel = Nothing
        ' With only a container given, there is no updateable or parent view model and the list is
        ' not a dependency.
        IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel


        ' Setup with the default UI strings.
        InitialiseViewModel()

        ' Define the tool/menu bars
        DefineMenuToolBar()

    End Sub

    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel,
                   ParentContainerViewModel As IContainerViewModel,
                   Optional ParentViewModel As IUpdateableViewModel = Nothing)

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no parent view model is passed, the updateable parent also serves as
        ' ParentViewModel.
        If ParentViewModel Is Nothing Then Me.ParentViewModel = ParentUpdateableViewModel Else Me.ParentViewModel = ParentViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel

        ' Setup with the default UI strings.
        InitialiseViewModel()

        ' Define the tool/menu bars
        DefineMenuToolBar()

    End Sub

#End Region

#Region " Methods - Item Management "

    Public Function Add(ActivityPlanYear_GetPrevYearDiaryInfoModel As ActivityPlanYear_GetPrevYearDiaryInfoModel) As ActivityPlanYear_GetPrevYearDiaryInfoViewModel

        ' Passing True attaches the new item, so its constructor appends it to VmList; no
        ' data-load initialisation follows.
        Return New ActivityPlanYear_GetPrevYearDiaryInfoViewModel(Me, True) With {.ItemModel = ActivityPlanYear_GetPrevYearDiaryInfoModel}

    End Function

#End Region

    Public Async Function GetItemsAsync(ActivityPlanYear As Guid) As Task(Of Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.ActivityPlanYear_GetPrevYearDiaryInfoModel))
        Dim ServerReply = Await New ActivityPlanYearProxy(Me.UseMaster, False).GetPrevYearDiaryInfoAsync(ActivityPlanYear)
        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ActivityPlanYear_GetPrevYearDiaryInfoModel)) As Task
        ' On a failed reply the existing items remain, and RefreshCollectionList runs in both
        ' cases with the First option.
        If ServerReply.Success Then
            VmList.Clear()
            For Each Model In ServerReply.ModelList
                ' Items are created and their data loads awaited in sequence, so the list keeps
                ' the order of ModelList.
                Await (New ActivityPlanYear_GetPrevYearDiaryInfoViewModel(Me, True) With {.ItemModel = Model}).InitialiseDataloadAsync()
            Next
            RaisePropertyChanged("vmList")
        End If
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
    End Function

End Class
