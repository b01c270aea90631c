' Wraps server calls for invoice lines. The get methods build a query string from their keys and
' pass it, with an endpoint path, to the inherited GetListAsync. The update methods send models
' through UpdateAsync or UpdateListAsync and reset their change tracking only after the server
' reports success. The sync method validates the local table before requesting a page of rows
' changed since a given time. UseMaster is passed unchanged to every base call.
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class DLInvoiceLineProxy
    Inherits TortenixBaseProxy

#Region "Get Data"

    <DebuggerStepThrough()>
    Public Async Function GetDLInvoiceLineByTransIDAsync(ByVal TransID As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))
        Dim ParameterValues As String = $"TransID={TransID}"

        Return Await Me.GetListAsync(Of DLInvoiceLineModel)("DLInvoiceLine/GetDLInvoiceLineByTransIDAsync", ParameterValues, UseMaster).ConfigureAwait(False)
    End Function

    <DebuggerStepThrough()>
    Public Async Function GetDLInvoiceLineByServiceTypeAsync(ByVal ServiceType As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))
        Dim ParameterValues As String = $"ServiceType={ServiceType}"

        Return Await Me.GetListAsync(Of DLInvoiceLineModel)("DLInvoiceLine/GetDLInvoiceLineByServiceTypeAsync", ParameterValues, UseMaster).ConfigureAwait(False)
    End Function

    <DebuggerStepThrough()>
    Public Async Function GetDLInvoiceLineBySourceTypeSourceIDAsync(ByVal SourceType As Byte, ByVal SourceID As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))
        ' Two keys are joined with an ampersand, so SourceType 3 yields "SourceType=3&SourceID="
        ' followed by the Guid text; the Byte formats as a plain decimal.
        Dim ParameterValues As String = $"SourceType={SourceType}&SourceID={SourceID}"

        Return Await Me.GetListAsync(Of DLInvoiceLineModel)("DLInvoiceLine/GetDLInvoiceLineBySourceTypeSourceIDAsync", ParameterValues, UseMaster).ConfigureAwait(False)
    End Function

#End Region

#Region "Update"

    <DebuggerStepThrough()>
    Public Async Function UpdateDLInvoiceLineAsync(ByVal DLInvoiceLineModel As DLInvoiceLineModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim rs As ServerReplyContext = Await Me.UpdateAsync("DLInvoiceLine", DLInvoiceLineModel, UseMaster).ConfigureAwait(False)
        ' Changes are accepted only on success, so a failed update leaves the model's pending
        ' edits in place for a retry.
        If rs.Success Then DLInvoiceLineModel.AcceptAllChanges()
        Return rs
    End Function

    <DebuggerStepThrough()>
    Public Async Function UpdateDLInvoiceLineListAsync(ByVal DLInvoiceLineModels As List(Of DLInvoiceLineModel), Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        If DLInvoiceLineModels.Count > 0 Then
            ' Unchanged models are dropped here, so only added, modified or deleted lines travel
            ' to the server.
            Dim lst As List(Of DLInvoiceLineModel) = DLInvoiceLineModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList

            Dim rs As ServerReplyContext = Await Me.UpdateListAsync("DLInvoiceLine", lst, UseMaster).ConfigureAwait(False)
            If rs.Success Then
                ' Only the filtered models have their changes accepted; untouched models in the
                ' caller's list are not visited.
                For Each M As DLInvoiceLineModel In lst
                    M.AcceptAllChanges()
                Next
            End If
            Return rs
        Else
            ' An empty input list makes no server call and returns a newly constructed reply.
            Return New ServerReplyContext
        End If

    End Function

#End Region

#Region "Sync Data"

    <DebuggerStepThrough()>
    Public Async Function GetDLInvoiceLineToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncDLInvoiceLineModel))

        ' The Boolean carried by the validation reply is handed to GetToSyncAsync as its second
        ' argument.
        Dim rv As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        If rv.Success = True Then
            Return Await GetToSyncAsync(Of syncDLInvoiceLineModel)("DLInvoiceLine", rv.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim rep As New ServerLKModelListReplyContext(Of syncDLInvoiceLineModel)
            ' The validation error context is copied into an empty sync reply, so callers receive
            ' the same reply type on either path.
            rep.SetError(rv.ErrorContext, "")
            Return rep
        End If

    End Function

#End Region


End Class
