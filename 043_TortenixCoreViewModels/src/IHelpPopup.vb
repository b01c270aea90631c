Partial Public Interface IHelpPopup

  ''' <summary>
  ''' This will return the HelpText for the selected ControlName 
  ''' </summary>
  ''' <param name="ControlName"></param>
  ''' <returns></returns>
  Function GetHelpText(ByVal ControlName As String) As String
  ''' <summary>
  ''' Setting this shows or hides the popup, as described in IHelpManager.DisplayHelpPopup.
  ''' </summary>
  Property HelpPopupEnabled As Boolean
End Interface
