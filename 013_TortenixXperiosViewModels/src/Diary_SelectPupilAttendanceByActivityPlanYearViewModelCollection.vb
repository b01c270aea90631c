' Fetches pupil attendance rows for one activity plan year and academic year team through the
' diary proxy, then wraps each returned model in a view model. GetItemsAsync makes the call,
' passes the reply to LoadListAsync and returns the raw reply, so callers can still inspect
' Success. Every constructor with parameters sets its parent links before InitialiseViewModel and
' DefineMenuToolBar run.
Option Explicit On
Option Strict On
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models

Public Class Diary_SelectPupilAttendanceByActivityPlanYearViewModelCollection
    Inherits ListBaseViewModelCollection(Of Diary_SelectPupilAttendanceByActivityPlanYearViewModel)
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Builds a top-level collection with no parent view models, attached only to its container.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub
    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate parent is given, the updateable parent also serves as ParentViewModel.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Overloads Function Add(Diary_SelectPupilAttendanceByActivityPlanYearModel As Diary_SelectPupilAttendanceByActivityPlanYearModel) As Diary_SelectPupilAttendanceByActivityPlanYearViewModel
        ' Builds a view model around the given model; this method does not add it to VmList
        ' itself.
        Return New Diary_SelectPupilAttendanceByActivityPlanYearViewModel(Me, True) With {.ItemModel = Diary_SelectPupilAttendanceByActivityPlanYearModel}
    End Function
    Public Async Function GetItemsAsync(ActivityPlanYear As Guid, AcademicYearTeam As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectPupilAttendanceByActivityPlanYearModel))
        Dim ServerReply = Await (New Tortenix.Xperios.DataProxy.DiaryProxy(Me.UseMaster, False).SelectPupilAttendanceByActivityPlanYearAsync(ActivityPlanYear, AcademicYearTeam))
        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Diary_SelectPupilAttendanceByActivityPlanYearModel)) As Task
        If ServerReply.Success Then
            ' The list is cleared only on success, so a failed reply leaves the earlier items in
            ' place.
            VmList.Clear()
            For Each itm In ServerReply.ModelList
                Dim vm As Diary_SelectPupilAttendanceByActivityPlanYearViewModel = New Diary_SelectPupilAttendanceByActivityPlanYearViewModel(Me, True) With {.ItemModel = itm}
                ' Each item's data load is awaited in turn.
                Await vm.InitialiseDataloadAsync()
            Next
            RaisePropertyChanged("vmList")
        End If
        ' Runs on failure too, with no current record selected.
        RefreshCollectionList(SetCurrentRecordEnum.None)
    End Function

End Class
