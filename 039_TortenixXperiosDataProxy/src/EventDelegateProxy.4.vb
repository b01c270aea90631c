' Exposes the server's EventDelegate operations to callers. Queries build a query string and go
' through the inherited GetModelListAsync, while updates send models and mark them unchanged only
' after the server reports success. Sync calls pass their paging and ownership arguments on to
' shared helpers.
Imports System.Net.Http
Imports System.Text.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class EventDelegateProxy
   Inherits TortenixBaseProxy

#Region "Data Retrieval"

   Public Async Function GetEventDelegateModelListByInvoiceTransIDEventIDAsync(InvoiceTransID As Guid?, EventID As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))

      Dim additionalQuery As String

      ' A null InvoiceTransID interpolates as an empty value, so the query reads
      ' "InvoiceTransID=&EventID=" followed by the event GUID.
      additionalQuery = $"InvoiceTransID={InvoiceTransID}&EventID={EventID}"

      Return Await GetModelListAsync(Of EventDelegateModel)("EventDelegate/GetEventDelegateModelListByInvoiceTransIDEventID", additionalQuery).ConfigureAwait(False)

   End Function

#End Region

#Region "Update functions"

   Public Async Function UpdateEventDelegateModelAsync(EventDelegateModel As EventDelegateModel) As Task(Of ServerReplyContext)

      Dim reply = Await UpdateModelAsync("EventDelegate", EventDelegateModel).ConfigureAwait(False)

      ' Changes are accepted only on success, so a failed save leaves the model's pending change
      ' state as it was.
      If reply.Success Then
         EventDelegateModel.AcceptAllChanges()
      End If

      Return reply

   End Function

   Public Async Function UpdateEventDelegateModelListAsync(EventDelegateModels As List(Of EventDelegateModel)) As Task(Of ServerReplyContext)

      Dim reply As ServerReplyContext

      If EventDelegateModels.Count > 0 Then
         ' Only added, modified or deleted models are sent. For example, with five models of which
         ' two are modified, the call carries two.
         Dim modifiedModels = EventDelegateModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted()).ToList()

         reply = Await UpdateModelListAsync("EventDelegate", modifiedModels).ConfigureAwait(False)
         If reply.Success Then
            ' Only the models that were sent have their changes accepted. Unchanged ones were
            ' never touched.
            For Each m In modifiedModels
               m.AcceptAllChanges()
            Next
         End If

         Return reply
      End If

      ' An empty input list makes no server call and returns a newly constructed reply.
      Return New ServerReplyContext

   End Function

#End Region

#Region "Sync Up functions"

   Public Async Function GetEventDelegateToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of EventDelegateModel))

      Return Await GetToSyncAsync(Of EventDelegateModel)("EventDelegate", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

   End Function

   Public Async Function UpdateEventDelegateToSyncAsync(RecordInSync As Boolean, EventDelegateModel As EventDelegateModel) As Task(Of ServerReplyContext)

      ' Wraps the single model in a one-element list so the list sync path handles both cases.
      Return Await UpdateEventDelegateListToSyncAsync(RecordInSync, New List(Of EventDelegateModel)(New EventDelegateModel() {EventDelegateModel})).ConfigureAwait(False)

   End Function


#End Region

#Region "EventDelegate_SelectEvalueesByTeacherModel"

   Public Async Function SelectEvalueesByTeacherAsync(Teacher As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegate_SelectEvalueesByTeacherModel))

      Dim additionalQuery As String

      additionalQuery = $"Teacher={Teacher}"

      Return Await GetModelListAsync(Of EventDelegate_SelectEvalueesByTeacherModel)("EventDelegate/SelectEvalueesByTeacher", additionalQuery).ConfigureAwait(False)

   End Function

#End Region


End Class
