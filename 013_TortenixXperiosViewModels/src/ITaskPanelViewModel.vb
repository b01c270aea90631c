''' <summary>
''' Single synchronous save hook that returns nothing.
''' </summary>
Public Interface ITaskPanelViewModel
    Sub TaskPanelSave()
End Interface
