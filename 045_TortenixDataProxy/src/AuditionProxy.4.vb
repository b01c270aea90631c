Imports Tortenix.Core

Imports Tortenix.Models


Partial Public Class AuditionProxy
    Inherits TortenixBaseProxy

#Region "Data Sync"

    ''' <summary>
    ''' Asynchronously fetches audition records that need to be synchronized with the remote model
    ''' </summary>
    ''' <param name="LastSyncDateTime">Date & Time to synchronize from</param>
    ''' <returns>The Result of the fetch operation, with a list of Audition records</returns>
    ''' <remarks>How To Run Examples:
    ''' From Non Async Method:
    ''' Dim _result as ServerLKModelListReplyContext(of syncAuditionModel) = Task.Run(Function() GetAuditionToSyncAsync(LastSyncDateTime, offset, take, UseMasterDatabase)).Result
    ''' Dim _result as ServerLKModelListReplyContext(of syncAuditionModel) = GetAuditionToSyncAsync(LastSyncDateTime, offset, take, UseMasterDatabase).Result
    ''' From Async Method: 
    ''' Dim _result as ServerLKModelListReplyContext(of syncAuditionModel) = Await GetAuditionToSyncAsync(LastSyncDateTime, offset, take, UseMasterDatabase)
    ''' </remarks>
    <DebuggerStepThrough()>
    Public Async Function GetAuditionToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncAuditionModel))
        ' Validation runs first because its outcome decides whether the fetch runs at all.
        Dim _result As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If _result.Success Then
            ' The validation result's reply object is passed on to the shared fetch for the
            ' "Audition" table. ConfigureAwait(False) resumes without the caller's context, so the
            ' blocking .Result calls in the remarks do not wait on a context they already hold.
            Return Await GetToSyncAsync(Of syncAuditionModel)("Audition", _result.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        End If

        ' When validation fails, no fetch is attempted and the reply carries the validation error
        ' context instead of records.
        Dim _srlmcrt As New ServerLKModelListReplyContext(Of syncAuditionModel)
        _srlmcrt.SetError(_result.ErrorContext, "")

        Return _srlmcrt
    End Function

    ''' <summary>
    ''' Asynchronously updates the record's sync status
    ''' </summary>
    ''' <param name="RecordInSync">Boolean indicating if record insync</param> 
    ''' <returns>The Result of the save operation</returns>
    ''' <remarks>How To Run Examples:
    ''' From Non Async Method:
    ''' Dim _result as ServerReplyContext = Task.Run(Function() UpdateAuditionToSyncAsync(RecordInSync, syncAuditionModel, UseMasterDatabase)).Result
    ''' Dim _result as ServerReplyContext = UpdateAuditionToSyncAsync(RecordInSync, syncAuditionModel, UseMasterDatabase).Result
    ''' From Async Method: 
    ''' Dim _result as ServerReplyContext = Await UpdateAuditionToSyncAsync(RecordInSync, syncAuditionModel, UseMasterDatabase)
    ''' </remarks>
    <DebuggerStepThrough()>
    Public Async Function UpdateAuditionToSyncAsync(RecordInSync As Boolean, syncAuditionModel As syncAuditionModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' A single record is wrapped in a one-item list so it goes through the same update path as
        ' a batch.
        Dim _syncAudtions As New List(Of syncAuditionModel)
        _syncAudtions.Add(syncAuditionModel)

        Return Await UpdateAuditionListToSyncAsync(RecordInSync, _syncAudtions, UseMasterDatabase).ConfigureAwait(False)
    End Function

#End Region

End Class
