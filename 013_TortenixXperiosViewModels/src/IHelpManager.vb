''' <summary>
''' Shows a help popup for a control, optionally with a message, and hides it.
''' </summary>
Public Interface IHelpManager

    Sub DisplayHelpPopup(ParentControl As Object)
    Sub DisplayHelpPopup(ParentControl As Object, Msg As String)
    Sub HideHelpPopup(ParentControl As Object)

End Interface
