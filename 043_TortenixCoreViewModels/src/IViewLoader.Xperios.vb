' A member of 013's IViewLoader that names 013's DisplayContainerViewModel; it can't stand in 043, so this piece is out of 043's build.
Partial Public Interface IViewLoader

    ''' <summary>
    ''' Takes the concrete DisplayContainerViewModel, not an interface.
    ''' </summary>
    Sub PopoutWindow(DisplayContainerViewModel As DisplayContainerViewModel)
End Interface
