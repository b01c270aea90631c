Partial Public MustInherit Class UpdateableViewModel

  Private m_ChangeNotificationEnabled As Boolean

  ''' <summary>
  ''' True once a change has been reported as Modified (EnableChangeNotification) and until the
  ''' view model holds no unsaved change again (Modified cleared by a save or a load).
  ''' </summary>
  Public ReadOnly Property ChangeNotificationEnabled As Boolean Implements IUpdateableViewModel.ChangeNotificationEnabled
    Get
      Return m_ChangeNotificationEnabled AndAlso Modified
    End Get
  End Property

  Public Sub EnableChangeNotification() Implements IUpdateableViewModel.EnableChangeNotification
    m_ChangeNotificationEnabled = True
  End Sub

  ''' <summary>
  ''' Sets the view model's modified state (Modified).
  ''' </summary>
  Public Sub SetModifiedState(Modified As Boolean) Implements IUpdateableViewModel.SetModifiedState
    Me.Modified = Modified
  End Sub

End Class
