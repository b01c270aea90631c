' Declares a task list view model that fetches the task count and list, processes one task, and
' exposes opacity and help popups.
Imports Tortenix.Xperios.Core

Public Interface ITaskViewModelCollection
    Inherits IBaseViewModel
    Inherits IHelpPopup

    Function GetTaskCountAsync() As Task(Of ServerReplyContext)
    Function GetTaskListAsync() As Task(Of ServerReplyContext)
    Function ProcessTaskAsync(CommonTaskViewModel As ITaskViewModel) As Task
    Property Opacity As Decimal
End Interface
