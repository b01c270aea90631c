' Marks a teacher's diary as deleted, loading its item only when none is held, and flags both that
' diary and the owning activity plan as modified.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataCache
Imports Tortenix.Xperios.DataModel
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.DataService
Imports Tortenix.Xperios.Models.EventArgs
Imports Tortenix.Xperios.Models.Filters
Imports Tortenix.Xperios.ViewModels.Filters
Imports Tortenix.Xperios.ViewModels.Providers


Partial Public Class DiaryViewModel

    Public Async Function RemoveTeacherAsync(TeacherDiaryViewModel As Tortenix.Xperios.ViewModels.DiaryViewModel) As Task

        ' This must run first, because ItemModel is Nothing until it has been fetched and
        ' MarkAsDeleted is called on it.
        Await TeacherDiaryViewModel.EnsureItemLoadedAsync()

        TeacherDiaryViewModel.Modified = True

        TeacherDiaryViewModel.ItemModel.MarkAsDeleted()

        ActivityPlanYearViewModel.ActivityPlanViewModel.Modified = True

    End Function

    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)

        If ItemModel Is Nothing Then
            Return Await GetItemAsync()
        End If

        ' When ItemModel is already set, an empty reply context is returned and no fetch happens.
        Return New ServerReplyContext

    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' Passes this diary's DiaryID to the overload to pick the item.
        Return Await GetItemAsync(DiaryID, IncludeDependantsMask)

    End Function

End Class
