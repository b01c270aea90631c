' Wraps the server calls for SMS price records and the sync entry points that feed the local
' store. The fetch methods build a query string and pass it with a route name to inherited generic
' methods. The update methods send models and call AcceptAllChanges only when the reply reports
' success, so a failed call leaves the models still marked as changed. The single-model sync
' update reuses the list-based local write in the other part of this class.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class SMSPriceProxy
    Inherits TortenixBaseProxy

    Public Async Function GetSMSPriceModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of SMSPriceModel))

        ' With the defaults this yields "IncludeArchive=False&Offset=0&Take=10000", since
        ' String.Format writes a Boolean as False or True.
        Dim parms = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)

        Return Await Me.GetModelListAsync(Of SMSPriceModel)("SMSPrice/GetSMSPriceModelList", parms).ConfigureAwait(False)

    End Function

    Public Async Function GetSMSPriceModelAsync(SMSPrice As Guid) As Task(Of ServerModelReplyContext(Of SMSPriceModel))

        Dim parms = String.Format("SMSPrice={0}", SMSPrice)

        Return Await Me.GetModelAsync(Of SMSPriceModel)("SMSPrice", parms).ConfigureAwait(False)

    End Function

    Public Async Function UpdateSMSPriceModelAsync(SMSPriceModel As SMSPriceModel) As Task(Of ServerReplyContext)

        Dim ReplyContext = Await Me.UpdateModelAsync(Of SMSPriceModel)("SMSPrice", SMSPriceModel).ConfigureAwait(False)

        ' Accepting changes only after success keeps a rejected model flagged as changed.
        If ReplyContext.Success Then
            SMSPriceModel.AcceptAllChanges()
        End If

        Return ReplyContext

    End Function

    Public Async Function UpdateSMSPriceModelListAsync(SMSPriceModels As List(Of SMSPriceModel)) As Task(Of ServerReplyContext)

        ' An empty list skips the server call and returns a fresh reply context.
        If SMSPriceModels.Count > 0 Then

            ' Only added, modified or deleted models are sent, and only those have their changes
            ' accepted afterwards; unchanged models are left as they are.
            Dim QualifiedSMSPriceModels = SMSPriceModels.Where(Function(m) m.IsAddedOrModified = True Or m.IsDeleted = True).ToList

            Dim ReplyContext = Await Me.UpdateModelListAsync(Of SMSPriceModel)("SMSPrice", QualifiedSMSPriceModels).ConfigureAwait(False)

            If ReplyContext.Success Then
                For Each SMSPriceModel In QualifiedSMSPriceModels
                    SMSPriceModel.AcceptAllChanges()
                Next
            End If

            Return ReplyContext
        Else
            Return New ServerReplyContext
        End If
    End Function


    Public Async Function GetSMSPriceToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of SMSPriceModel))

        Return Await Me.GetToSyncAsync(Of SMSPriceModel)("SMSPrice", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

    End Function


    Public Async Function UpdateSMSPriceToSyncAsync(RecordInSync As Boolean, SMSPriceModel As SMSPriceModel) As Task(Of ServerReplyContext)
        ' Wrapping the model in a one-item list puts it through the same select, update or insert
        ' path and transaction as a batch.
        Return Await Me.UpdateSMSPriceListToSyncAsync(RecordInSync, New List(Of SMSPriceModel) From {SMSPriceModel}).ConfigureAwait(False)
    End Function


End Class
