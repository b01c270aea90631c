Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DiaryTeacherViewModel
            ' MadeUp is checked before MakeUp. An activity with both flags is filtered on
            ' MadeUp only. For example, an entry result with MarkAsDelivered False on a MadeUp
            ' activity offers only results with MarkAsDelivered False and MadeUp True.
            If EditDiaryInfoViewModel.SelectedActivity.MadeUp Then
                x = x.Where(Function(y) y.MadeUp)
            ElseIf EditDiaryInfoViewModel.SelectedActivity.MakeUp Then
                x = x.Where(Function(y) y.MakeUp)
            End If

End Class
