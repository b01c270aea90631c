Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core

Public Interface IProcessPupilActivityViewModel
    Inherits IDialogViewModel

    ''' <summary>
    ''' Takes the whole collection as its argument, not a single activity.
    ''' </summary>
    Function SaveAssignAsync(PupilActivityViewModelCollection As IPupilActivityViewModelCollection) As Task(Of ServerReplyContext)

End Interface
