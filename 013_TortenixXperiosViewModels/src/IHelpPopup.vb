''' <summary>
''' Looks up help text by control name and toggles whether popups are enabled.
''' </summary>
Public Interface IHelpPopup

    Function GetHelpText(ControlName As String) As String
    Property HelpPopupEnabled As Boolean

End Interface
