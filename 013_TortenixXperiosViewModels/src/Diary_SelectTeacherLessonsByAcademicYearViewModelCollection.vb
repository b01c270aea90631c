' Holds the view models for one teacher's lessons in an academic year. GetItemsAsync fetches the
' rows through DiaryProxy, then LoadListAsync rebuilds the list and moves the selection to the
' first record. Every parented constructor sets its parents before calling InitialiseViewModel and
' DefineMenuToolBar.
Imports Tortenix.Xperios.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Public Class Diary_SelectTeacherLessonsByAcademicYearViewModelCollection
    Inherits ListBaseViewModelCollection(Of Diary_SelectTeacherLessonsByAcademicYearViewModel)

    Public Sub New()
    End Sub
    ''' <summary>
    ''' Builds a top-level collection: both parent view models are cleared and it is marked as not a
    ''' dependency.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        MyBase.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub
    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no ParentViewModel is passed, the updateable parent fills that role too.
        If ParentViewModel Is Nothing Then Me.ParentViewModel = ParentUpdateableViewModel Else Me.ParentViewModel = ParentViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub
    Overloads Function Add(Diary_SelectTeacherLessonsByAcademicYearModel As Diary_SelectTeacherLessonsByAcademicYearModel) As Diary_SelectTeacherLessonsByAcademicYearViewModel
        Return New Diary_SelectTeacherLessonsByAcademicYearViewModel(Me, True) With {.ItemModel = Diary_SelectTeacherLessonsByAcademicYearModel}
    End Function
    ''' <summary>
    ''' The raw reply is returned so callers can check Success or read the models even when loading
    ''' fails.
    ''' </summary>
    Public Async Function GetItemsAsync(ByVal AcademicYear As Guid, ByVal TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectTeacherLessonsByAcademicYearModel))
        Dim ServerReply = Await New DiaryProxy(UseMaster, False).SelectTeacherLessonsByAcademicYearAsync(AcademicYear, TeacherID)
        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Diary_SelectTeacherLessonsByAcademicYearModel)) As Task
        ' On a failed reply the existing items are kept, not cleared.
        If ServerReply.Success Then
            VmList.Clear()
            For Each Diary_SelectTeacherLessonsByAcademicYearModel In ServerReply.ModelList
                ' Each item is initialised in turn, so one slow load delays the rest.
                Await New Diary_SelectTeacherLessonsByAcademicYearViewModel(Me, True) With {.ItemModel = Diary_SelectTeacherLessonsByAcademicYearModel}.InitialiseDataloadAsync()
            Next
            RaisePropertyChanged("vmList")
        End If
        ' Runs whether or not the reply succeeded, so the selection is reset either way.
        RefreshCollectionList(SetCurrentRecordEnum.First)
    End Function

End Class
