Imports System.Runtime.CompilerServices
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports Tortenix.Core
Imports Tortenix.Core.LogProxy
Imports Tortenix.Core.Models
Imports Tortenix.Models

Partial Public Class EventDelegateProxy
    Inherits TortenixBaseProxy


#Region "Synchronize functions"
    ''' <summary>
    ''' return sync EventDelegate data
    ''' </summary>
    ''' <param name="LastSyncDateTime">last sync datetime</param>
    ''' <param name="Offset">offset data</param>
    ''' <param name="Take">take number</param>
    ''' <returns>sync EventDelegate data</returns>
    <DebuggerStepThrough()>
    Public Async Function GetEventDelegateToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of Models.syncEventDelegateModel))
        ' Validation runs first against the same database choice, so a failed check returns
        ' before any sync query is made.
        Dim validReplyContext = ValidateLocalTable(UseMasterDatabase)

        If validReplyContext.Success Then
            ' The object returned by validation is passed on with the "EventDelegate" table
            ' name; Offset and Take select which page of changed rows comes back.
            Return Await GetToSyncAsync(Of syncEventDelegateModel)("EventDelegate", validReplyContext.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim Reply = New ServerLKModelListReplyContext(Of syncEventDelegateModel)
            ' On failure a new reply is built that carries only the validation error context,
            ' with no extra message text.
            Reply.SetError(validReplyContext.ErrorContext, "")
            Return Reply
        End If
    End Function

    ''' <summary>
    ''' update sync data from remote
    ''' </summary>
    ''' <param name="RecordInSync">record in sync table or write direct</param>
    ''' <param name="syncEventDelegateModel">data</param>
    ''' <returns>success or failed with message</returns>
    <DebuggerStepThrough()>
    Public Async Function UpdateEventDelegateToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncEventDelegateModel As syncEventDelegateModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' One record is wrapped in a one-element list, so single saves take the same path as
        ' list saves, including the RecordInSync choice.
        Return Await UpdateEventDelegateListToSyncAsync(RecordInSync, New List(Of syncEventDelegateModel) From {syncEventDelegateModel}, UseMasterDatabase)
    End Function

#End Region
End Class
