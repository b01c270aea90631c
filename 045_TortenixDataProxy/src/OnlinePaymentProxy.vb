' Wraps the base proxy's generic get, list and update helpers for online payment records. Each
' method builds a query string from its arguments and passes it, with a route and the UseMaster
' flag, to an inherited helper. Update methods call AcceptAllChanges on the sent models only after
' the server reports success, so change tracking resets only once a save has gone through. The
' list update first keeps only added, modified or deleted models.
Imports Tortenix.Core
Imports Tortenix.Models

Public Class OnlinePaymentProxy
    Inherits TortenixBaseProxy

    Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' VB runs the parameterless base constructor implicitly first, and APIKey is assigned after
    ''' it.
    ''' </summary>
    Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

    Public Async Function GetOnlinePaymentListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of OnlinePaymentModel))
        ' String.Format writes the Boolean as True or False, so IncludeArchive true, Offset 20 and
        ' Take 10 give "IncludeArchive=True&Offset=20&Take=10"; Offset and Take are not checked.
        Dim qs As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of OnlinePaymentModel)("OnlinePayment/GetOnlinePaymentListAsync", qs, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetOnlinePaymentAsync(OnlinePayment As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of OnlinePaymentModel))
        ' A Guid formats with hyphens in this query; this call uses the bare "OnlinePayment" route
        ' and returns a single-model reply.
        Dim qs As String = String.Format("OnlinePayment={0}", OnlinePayment)
        Return Await GetAsync(Of OnlinePaymentModel)("OnlinePayment", qs, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetOnlinePaymentByOnlinePaymentAsync(OnlinePayment As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of OnlinePaymentModel))
        ' Same query key as GetOnlinePaymentAsync, but the route and the list helper give a list
        ' reply.
        Dim qs As String = String.Format("OnlinePayment={0}", OnlinePayment)
        Return Await GetListAsync(Of OnlinePaymentModel)("OnlinePayment/GetOnlinePaymentByOnlinePaymentAsync", qs, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetOnlinePaymentByCardScheduleLineAsync(CardScheduleLine As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of OnlinePaymentModel))
        Dim qs As String = String.Format("CardScheduleLine={0}", CardScheduleLine)
        Return Await GetListAsync(Of OnlinePaymentModel)("OnlinePayment/GetOnlinePaymentByCardScheduleLineAsync", qs, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetOnlinePaymentByInvoiceTransIDAsync(InvoiceTransID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of OnlinePaymentModel))
        Dim qs As String = String.Format("InvoiceTransID={0}", InvoiceTransID)
        Return Await GetListAsync(Of OnlinePaymentModel)("OnlinePayment/GetOnlinePaymentByInvoiceTransIDAsync", qs, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetOnlinePaymentByDebtorAsync(Debtor As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of OnlinePaymentModel))
        Dim qs As String = String.Format("Debtor={0}", Debtor)
        Return Await GetListAsync(Of OnlinePaymentModel)("OnlinePayment/GetOnlinePaymentByDebtorAsync", qs, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function UpdateOnlinePaymentAsync(OnlinePaymentModel As OnlinePaymentModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim cmd As ServerReplyContext = Await UpdateAsync(Of OnlinePaymentModel)("OnlinePayment", OnlinePaymentModel, UseMaster).ConfigureAwait(False)
        ' On failure the model keeps its pending changes, so the same model can be sent again.
        If cmd.Success Then OnlinePaymentModel.AcceptAllChanges()
        Return cmd
    End Function

    Public Async Function UpdateOnlinePaymentListAsync(OnlinePaymentModels As List(Of OnlinePaymentModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        ' An empty input makes no server call and returns a freshly constructed reply.
        If OnlinePaymentModels.Count > 0 Then
            ' VB's Or evaluates both flags; if no model has changes, an empty list is still sent.
            Dim CleanList As List(Of OnlinePaymentModel) = OnlinePaymentModels.Where(Function(m As OnlinePaymentModel) m.IsAddedOrModified Or m.IsDeleted).ToList()
            Dim cmd As ServerReplyContext = Await UpdateListAsync(Of OnlinePaymentModel)("OnlinePayment", CleanList, UseMaster).ConfigureAwait(False)
            If cmd.Success Then
                ' Only the models that were sent are accepted; the skipped ones are left
                ' untouched.
                For Each model As OnlinePaymentModel In CleanList
                    model.AcceptAllChanges()
                Next
            End If
            Return cmd
        Else
            Return New ServerReplyContext()
        End If
    End Function

End Class
