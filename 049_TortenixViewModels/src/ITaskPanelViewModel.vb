' Contract for a view model whose task panel is saved by one parameterless call.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Public Interface ITaskPanelViewModel

    Sub TaskPanelSave()

End Interface
