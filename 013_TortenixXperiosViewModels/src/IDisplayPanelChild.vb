''' <summary>
''' Lets a display-panel child receive a view model as its data context.
''' </summary>
Public Interface IDisplayPanelChild

    Sub SetDataContext(ViewModel As Object)

End Interface
