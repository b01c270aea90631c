' Wraps server calls for invoice line models. Each query method formats one filter value into a
' query string and passes it with a route to the inherited GetModelListAsync. The save methods
' send models through the inherited update calls and call AcceptAllChanges only after a successful
' reply.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DLInvoiceLineProxy
    Inherits TortenixBaseProxy
    Public Async Function GetDLInvoiceLineModelListByServiceTypeAsync(ByVal ServiceType As Guid) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))
        ' A Guid formats in its default hyphenated form, so this sends "ServiceType=" followed by
        ' 36 characters, which need no escaping.
        Dim ParaList As String = String.Format("ServiceType={0}", ServiceType)
        Return Await GetModelListAsync(Of DLInvoiceLineModel)("DLInvoiceLine/GetDLInvoiceLineModelListByServiceType", ParaList).ConfigureAwait(False)
    End Function
    Public Async Function GetDLInvoiceLineModelListBySubsidyAsync(ByVal Subsidy As Guid) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))
        Dim ParaList As String = String.Format("Subsidy={0}", Subsidy)
        Return Await GetModelListAsync(Of DLInvoiceLineModel)("DLInvoiceLine/GetDLInvoiceLineModelListBySubsidy", ParaList).ConfigureAwait(False)
    End Function
    Public Async Function GetDLInvoiceLineModelListByVATCodeAsync(ByVal VATCode As Guid) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))
        Dim ParaList As String = String.Format("VATCode={0}", VATCode)
        Return Await GetModelListAsync(Of DLInvoiceLineModel)("DLInvoiceLine/GetDLInvoiceLineModelListByVATCode", ParaList).ConfigureAwait(False)
    End Function
    Public Async Function GetDLInvoiceLineModelListBySourceTypeSourceIDAsync(ByVal SourceType As Byte, ByVal SourceID As Guid?) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))
        ' This query joins its two parameters with "&". A SourceID of Nothing formats as an
        ' empty string and is sent as "SourceID=".
        Dim ParaList As String = String.Format("SourceType={0}&SourceID={1}", SourceType, SourceID)
        Return Await GetModelListAsync(Of DLInvoiceLineModel)("DLInvoiceLine/GetDLInvoiceLineModelListBySourceTypeSourceID", ParaList).ConfigureAwait(False)
    End Function
    Public Async Function UpdateDLInvoiceLineModelAsync(ByVal DLInvoiceLineModel As DLInvoiceLineModel) As Task(Of ServerReplyContext)
        Dim ReplyContext As ServerReplyContext = Await UpdateModelAsync("DLInvoiceLine", DLInvoiceLineModel).ConfigureAwait(False)
        ' Local changes are accepted only on success. On failure the model keeps its pending
        ' changes, so the same call can be retried.
        If ReplyContext.Success Then
            DLInvoiceLineModel.AcceptAllChanges()
        End If
        Return ReplyContext
    End Function

    Public Async Function UpdateDLInvoiceLineModelListAsync(ByVal DLInvoiceLineModels As List(Of DLInvoiceLineModel)) As Task(Of ServerReplyContext)
        If DLInvoiceLineModels.Count > 0 Then
            ' Only added, modified or deleted models are sent. Or does not short-circuit here, so
            ' both checks run for every model. If none changed, an empty list is still sent.
            Dim NeedUpdateModels As List(Of DLInvoiceLineModel) = (From m In DLInvoiceLineModels Where m.IsAddedOrModified() Or m.IsDeleted() Select m).ToList
            Dim ReplyContext As ServerReplyContext = Await UpdateModelListAsync("DLInvoiceLine", NeedUpdateModels).ConfigureAwait(False)
            If ReplyContext.Success Then
                ' Iterates the filtered list, so unchanged models in the caller's list are not
                ' touched.
                For Each Model In NeedUpdateModels
                    Model.AcceptAllChanges()
                Next
            End If
            Return ReplyContext
        Else
            ' An empty input makes no server call and returns a freshly constructed reply.
            Return New ServerReplyContext()
        End If

    End Function
End Class
