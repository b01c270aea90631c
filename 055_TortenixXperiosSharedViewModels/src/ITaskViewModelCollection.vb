' Task list view model contract: async fetches of the task count and task list, plus processing of
' a single ITaskViewModel.
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Public Interface ITaskViewModelCollection
    Inherits IBaseViewModel
    Inherits IHelpPopup

    Function GetTaskCountAsync() As Task(Of ServerReplyContext)
    Function GetTaskListAsync() As Task(Of ServerReplyContext)
    Function ProcessTaskAsync(CommonTaskViewModel As ITaskViewModel) As Task


End Interface
