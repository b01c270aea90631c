' Describes the dialog that processes one pupil activity: Define receives the activity, the
' writable properties hold the processing choices, and SaveAssignAsync reports its outcome through
' a ServerReplyContext.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core

Public Interface IProcessPupilActivityViewModel
    Inherits IDialogViewModel

    ''' <summary>
    ''' Takes the whole collection as its argument, not a single activity.
    ''' </summary>
    Function SaveAssignAsync(PupilActivityViewModelCollection As IPupilActivityViewModelCollection) As Task(Of ServerReplyContext)
    Property ProcessAs As ProcessPupilActivityViewModel.ProcessAsEnum
    Property ContainerName As String
    Property DLInvoiceLineViewModel As DLInvoiceLineViewModel
    Property StartDate As Date
    Property AssignmentWarningMessage As String
    ''' <summary>
    ''' Read-only here, so callers cannot set visibility; of the two warning members, only
    ''' AssignmentWarningMessage is writable.
    ''' </summary>
    ReadOnly Property AssignmentWarningMessage_Visible As Boolean
    Sub Define(PupilActivityViewModel As IPupilActivityViewModel)

End Interface
