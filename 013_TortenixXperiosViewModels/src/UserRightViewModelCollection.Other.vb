Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class UserRightViewModelCollection
    ' The parent is marked modified here only when change notification was off. When it is
    ' already on, no modified state is set by this method.
    If Me.ParentViewModel.ChangeNotificationEnabled = False Then
      Me.ParentViewModel.EnableChangeNotification()
      Me.ParentViewModel.SetModifiedState(True)
    End If

End Class
