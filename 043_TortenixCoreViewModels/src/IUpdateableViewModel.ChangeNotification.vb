''' <summary>
''' The switch for reporting a view model's changes as Modified, and the setter of its modified state.
''' </summary>
Partial Public Interface IUpdateableViewModel

  ReadOnly Property ChangeNotificationEnabled As Boolean
  Sub EnableChangeNotification()
  Sub SetModifiedState(Modified As Boolean)

End Interface
