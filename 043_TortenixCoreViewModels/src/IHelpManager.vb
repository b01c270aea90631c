''' <summary>
''' Controls are passed as Object, so this interface references no UI framework types. Every show
''' and hide call names the parent control.
''' </summary>
Partial Public Interface IHelpManager

  ''' <summary>
  '''  Shows or hides the HelpPopup. This is processed by the Foreground control setting IHelpPopup.HelpPopupEnabled.
  '''  This would normally be run on a 'F1' key. The Backgound Control should call HideHelpPopup on a DragStarted or LostFocus event.
  ''' </summary>
  ''' <param name="ParentControl"></param>
  Sub DisplayHelpPopup(ByVal ParentControl As Object)

  ''' <summary>
  ''' Overload that also takes an explicit Msg string alongside the parent control.
  ''' </summary>
  Sub DisplayHelpPopup(ByVal ParentControl As Object, ByVal Msg As String)

  ''' <summary>
  ''' Shows or hides the HelpPopup.Hides it if it has been made visible.
  ''' </summary>
  ''' <param name="ParentControl"></param>
  Sub HideHelpPopup(ByVal ParentControl As Object)

End Interface
