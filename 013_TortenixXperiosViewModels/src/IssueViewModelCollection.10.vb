' For each incoming issue model, it looks up the view model with the same IssueID in VmList and
' gives it the new model, or builds a new view model, then loads its data and linked tables.
Partial Public Class IssueViewModelCollection

    Public Async Function LoadDependantListAsync(ItemList As List(Of Models.IssueModel)) As Task
        For Each item As Models.IssueModel In ItemList
            Dim vm As IssueViewModel = Me.VmList.Where(Function(x) x.IssueID = item.IssueID).FirstOrDefault
            If vm Is Nothing Then
                vm = New IssueViewModel(Me, True, item)
            Else

                vm.ItemModel = item
            End If
            Await vm.InitialiseDataloadAsync
            Await vm.GetLinkedTablesAsync
        Next
    End Function

End Class
