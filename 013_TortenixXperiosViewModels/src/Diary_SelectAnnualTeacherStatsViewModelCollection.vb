' Requests annual teacher statistics for an owner and academic year from the diary proxy and wraps
' each returned model in a Diary_SelectAnnualTeacherStatsViewModel. GetItemsAsync fetches the
' reply, passes it to LoadListAsync and then returns it to the caller. Each constructor records
' the parent view models before setting up the view model and its toolbar.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class Diary_SelectAnnualTeacherStatsViewModelCollection
    Inherits ListBaseViewModelCollection(Of Diary_SelectAnnualTeacherStatsViewModel)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' No updateable or parent view model is kept here, and the collection is not marked as a
    ''' dependency.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        MyBase.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' When ParentViewModel is omitted, the updateable parent also serves as the parent view model.
    ''' </summary>
    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Function Add(Diary_SelectAnnualTeacherStatsModel As Diary_SelectAnnualTeacherStatsModel) As Diary_SelectAnnualTeacherStatsViewModel
        Return New Diary_SelectAnnualTeacherStatsViewModel(Me, True) With {.ItemModel = Diary_SelectAnnualTeacherStatsModel}
    End Function

    Public Async Function GetItemsAsync(Owner As Guid, AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectAnnualTeacherStatsModel))
        Dim ServerReply = Await New DiaryProxy(UseMaster, False).SelectAnnualTeacherStatsAsync(Owner, AcademicYear)
        'populate list from returned context...
        Await LoadListAsync(ServerReply)
        ' The reply is returned even when Success is false, so callers can check the outcome.
        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Diary_SelectAnnualTeacherStatsModel)) As Task
        If ServerReply.Success Then
            ' Clearing only after a successful reply keeps the old rows when the request fails.
            VmList.Clear()
            For Each Model In ServerReply.ModelList
                ' Each item's data load is awaited in turn, so items are initialised one at a time
                ' in reply order.
                Await New Diary_SelectAnnualTeacherStatsViewModel(Me, True) With {.ItemModel = Model}.InitialiseDataloadAsync()
            Next
            Me.RaisePropertyChanged("vmList")
        End If
        ' Runs whether or not the reply succeeded, selecting the first record of whatever the list
        ' holds.
        RefreshCollectionList(Tortenix.Xperios.Core.DataEnums.SetCurrentRecordEnum.First)
    End Function

End Class
