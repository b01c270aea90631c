
Partial Public Class BusManTeacherDBSListViewModel
        ' If the load fails, the current rows are left as they are.
        If ReplyContext.Success Then
            ' The list is cleared before loading so rows from an earlier load don't remain.
            Teacher_SelectTeacherDBSInfoViewModelCollection.FilteredViewModelList.Clear()
            Teacher_SelectTeacherDBSInfoViewModelCollection.FilteredViewModelList.Load(ReplyContext.ModelList)
        End If

End Class
