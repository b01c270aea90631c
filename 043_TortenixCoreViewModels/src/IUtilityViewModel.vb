''' <summary>
''' Utility screens expose only their menu item through this contract.
''' </summary>
Partial Public Interface IUtilityViewModel
  Property MenuItem As MenuItem
End Interface
