' Wraps the server calls for request connections by passing the "RequestConnection" resource name
' to the base proxy helpers, covering a confirmation query, a batched save of changed models, and
' the sync fetch and update calls.
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

Partial Public Class RequestConnectionProxy
    Inherits DataProxy.TortenixBaseProxy


    Public Async Function ConfirmConnectionAsync(RequestConnectionID As Guid, TuitionApplicant As Guid) As Task(Of ServerModelListReplyContext(Of RequestConnection_ConfirmConnectionModel))

        Dim args As String

        ' Guids interpolate in their default hyphenated form, so the query string needs no
        ' escaping.
        args = $"RequestConnectionID={RequestConnectionID}&TuitionApplicant={TuitionApplicant}"

        Return Await GetModelListAsync(Of RequestConnection_ConfirmConnectionModel)("RequestConnection/ConfirmConnection", args).ConfigureAwait(False)

    End Function


    Public Async Function UpdateRequestConnectionModelListAsync(RequestConnectionModels As List(Of RequestConnectionModel)) As Task(Of ServerReplyContext)


        ' A Nothing list throws here when Count is read; an empty list returns a fresh reply
        ' without any server call.
        If RequestConnectionModels.Count > 0 Then

            Dim ModifiedModels As List(Of RequestConnectionModel)

            ' Only models that are added, modified or deleted are sent, so unchanged rows cost
            ' nothing.
            ModifiedModels = RequestConnectionModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList

            Dim replyContext = Await UpdateModelListAsync("RequestConnection", ModifiedModels).ConfigureAwait(False)

            ' Changes are accepted only after a successful save, so after a failure the models
            ' keep their flags and can be sent again.
            If replyContext.Success Then

                For Each model In ModifiedModels

                    model.AcceptAllChanges()

                Next

            End If

            Return replyContext

        Else
            Return New ServerReplyContext()
        End If

    End Function


    Public Async Function GetRequestConnectionToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of RequestConnectionModel))
        Return Await GetToSyncAsync(Of RequestConnectionModel)("RequestConnection", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function


    Public Async Function UpdateRequestConnectionToSyncAsync(RecordInSync As Boolean, RequestConnectionModel As RequestConnectionModel) As Task(Of ServerReplyContext)
        ' Sends a single model as a one-element list through the list version.
        Return Await UpdateRequestConnectionListToSyncAsync(RecordInSync, New List(Of RequestConnectionModel) From {RequestConnectionModel}).ConfigureAwait(False)
    End Function

End Class
