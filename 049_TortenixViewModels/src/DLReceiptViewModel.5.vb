' Loads, saves and mirrors a single debtor receipt record, using DLReceiptProxy for the server
' calls. GetItem fetches the record only when an update is required, stores it as ItemModel, and
' then runs the linked-table and after-load hooks. Save runs validation and before/after hooks
' around the server update, then pushes a flattened copy to the sync store through UpdateLKData.
' Debtor and invoice lookups are fetched on demand and cached in fields until their key changes,
' while card-transaction lookups are fetched on each request.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Imports Zendevio.Models
Imports Zendevio.ViewModels

Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class DLReceiptViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Model Property wrappers"

#Region "Generated Code"

#End Region

#End Region

#Region "Extend ItemModel retyped"


#End Region


#Region "Generated Code"


#End Region


#Region "Generated Code"


#End Region

    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' Stored before the early return, so the requested mask is recorded even when no fetch
        ' happens.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' Only get the primary record from the database when an update is required.
        If (Not UpdateRequired()) Then Return New ServerReplyContext()

        'No Parent means a single item record so ensure lookups are loaded
        If ParentCollection Is Nothing Then
            ' Ensure that any Lookup values are loaded.
            LookupsLoaded = Await LoadLookups()

        End If

        ' Runs after lookups are ensured for a standalone item and before the server call.
        BeforeGetItem()

        Dim dLReceiptProxy As New DLReceiptProxy()

        Dim dLReceiptGetModelReply As ServerModelReplyContext(Of DLReceiptModel) =
                                Await dLReceiptProxy.GetDLReceiptAsync(ID, False)

        If dLReceiptGetModelReply.Success Then

            ' A successful reply without a model is turned into a failure with a not-found error
            ' naming the ID, so callers only need to test Success.
            If (dLReceiptGetModelReply.Model Is Nothing) Then
                dLReceiptGetModelReply.ResultInformation = ""
                dLReceiptGetModelReply.Success = False
                dLReceiptGetModelReply.ErrorContext = _
                    New ErrorContext(
                        String.Format("DLReceipt with ID {0} not found", ID), "", "")
                Return dLReceiptGetModelReply.ToServerReplyContext
            End If

            ' LoadLinkedTables and AfterGetItem run only after ItemModel is replaced, so they work
            ' on the freshly fetched record.
            ItemModel = dLReceiptGetModelReply.Model

            LoadLinkedTables()
            AfterGetItem()

            RaisePropertyChanged("")
            ' Cleared after the record and its linked data are in place, so a freshly loaded item
            ' starts unmodified.
            Modified = False
        End If

        ' On a failed fetch, ItemModel and Modified are left as they were and the proxy's reply is
        ' returned.
        Return dLReceiptGetModelReply.ToServerReplyContext

    End Function

    Public Overrides Async Function Save() As Task(Of ServerReplyContext)

        ' Each step returns its reply on failure and stops the chain, so a failed validation, hook
        ' or update leaves Modified set and skips the sync push. On success, the reply returned is
        ' the one from AfterUpdateUserCode.
        Dim serverReplyContext As ServerReplyContext = OKToSave()
        If Not serverReplyContext.Success Then Return serverReplyContext

        serverReplyContext = Await BeforeUpdateUserCode()
        If Not serverReplyContext.Success Then Return serverReplyContext

        Dim dlReceiptProxy As New DLReceiptProxy

        serverReplyContext = Await dlReceiptProxy.UpdateDLReceiptAsync(ItemModel, False)
        If Not serverReplyContext.Success Then Return serverReplyContext

        serverReplyContext = Await AfterUpdateUserCode()
        If Not serverReplyContext.Success Then Return serverReplyContext

        Modified = False
        ' The sync update runs after Modified is cleared and its outcome is not checked, so a sync
        ' failure does not change what Save returns.
        Await UpdateLKData(dlReceiptProxy)
        Return serverReplyContext

    End Function


    ''' <summary>
    ''' Mirrors the saved record into the sync store: an added or modified item sends a flat copy of
    ''' its fields, a deleted one is removed by TransID, and an unchanged item sends nothing. The
    ''' proxy passed in is reused for these calls.
    ''' </summary>
    Public Async Function UpdateLKData(DLReceiptProxy As DLReceiptProxy) As Task

        '** Update screen data for this object's relationships to others to enable linked ViewModels  
        If ItemModel.WasAddedOrModified() Then

            Dim syncModel = New syncDLReceiptModel
            syncModel.TransID = TransID
            syncModel.TransNo = TransNo
            syncModel.TransDate = TransDate
            syncModel.TransValue = TransValue
            syncModel.ReceiptType = ReceiptType.Value
            syncModel.Narrative = Narrative
            syncModel.ChequeNo = ChequeNo
            syncModel.Debtor = Debtor
            syncModel.InvoiceTransID = InvoiceTransID
            syncModel.CardTransaction = CardTransaction
            syncModel.PaySlipNo = PaySlipNo
            syncModel.PaySlipDate = PaySlipDate

            Await DLReceiptProxy.UpdateDLReceiptToSyncAsync(True, syncModel, False)

        ElseIf ItemModel.WasDeleted() Then

            Await DLReceiptProxy.DeleteDLReceiptToSyncAsync(True, TransID, False)

        End If

    End Function


    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        ' No lookups are fetched here; the flag is set at once and the debtor and invoice lookups
        ' are loaded later by their own methods.
        LookupsLoaded = True
        Return Await Task.FromResult(True)

    End Function

    ''' <summary>
    ''' The cached lookup is reused while its ID matches Debtor, and a changed Debtor makes the next
    ''' call fetch again. On failure the error is shown and the old cache is kept, so the ID check
    ''' retries on the next call.
    ''' </summary>
    Public Async Function EnsureDebtor_DebtorLKLoaded() As Task
        If m_Debtor_DebtorLK Is Nothing OrElse m_Debtor_DebtorLK.ID <> Debtor Then

            Dim debtorProxy As New DebtorProxy
            Dim debtor_DebtorLKReply = Await debtorProxy.DebtorLookupItemAsync(Debtor, False)

            If Not debtor_DebtorLKReply.Success Then
                BaseViewModel.DisplayErrorMessage("Lookup Debtor", debtor_DebtorLKReply.ErrorContext, Nothing)
                Exit Function
            End If

            m_Debtor_DebtorLK = New LKDebtorViewModel With {.LKDebtorModel = debtor_DebtorLKReply.Model}

            Me.RaisePropertyChanged("Debtor_DebtorLK")
            ' Notified alongside the lookup so bindings that show the debtor's display name
            ' refresh.
            Me.RaisePropertyChanged("Debtor_DisplayName")
            Me.LookupPopulated("Debtor_DebtorLK")

        End If
    End Function

    Public Async Function InvoiceTransID_DLInvoice_GetAsync() As Task
        ' The lookup is fetched again whenever InvoiceTransID no longer matches the cached
        ' lookup's ID.
        If m_InvoiceTransID_DLInvoiceLK Is Nothing OrElse m_InvoiceTransID_DLInvoiceLK.ID <> InvoiceTransID Then

            Dim invoiceProxy As New DLInvoiceProxy
            Dim invoiceTransID_DLInvoiceLKReply = Await invoiceProxy.DLInvoiceLookupItemAsync(InvoiceTransID, False)

            ' As with the debtor lookup, a failed fetch shows the error and leaves the cached
            ' invoice lookup unchanged.
            If Not invoiceTransID_DLInvoiceLKReply.Success Then
                BaseViewModel.DisplayErrorMessage("Lookup DLInvoice", invoiceTransID_DLInvoiceLKReply.ErrorContext, Nothing)
                Exit Function
            End If

            m_InvoiceTransID_DLInvoiceLK = New LKDLInvoiceViewModel With {.LKDLInvoiceModel = invoiceTransID_DLInvoiceLKReply.Model}

            Me.RaisePropertyChanged("InvoiceTransID_DLInvoiceLK")
            Me.LookupPopulated("InvoiceTransID_DLInvoiceLK")

        End If
    End Function

    ''' <summary>
    ''' Fetches the lookup row for a key and wraps it in its lookup view model. It waits for the
    ''' reply, so the getter that calls it returns the fetched item. Nothing when the key is
    ''' empty, the fetch fails or no row is found.
    ''' </summary>
    Private Function GetComboLookup(Of T As Class)(ID As Guid?) As T
        If Not ID.HasValue Then Return Nothing
        ' Only the card-transaction lookup type is handled; any other T, or a successful reply
        ' with no model, falls through to Nothing. Nothing is cached, so each call makes a new
        ' server request.
        If GetType(T) Is GetType(LKCardTransactionViewModel) Then
            Dim reply = New CardTransactionProxy().CardTransactionLookupItemAsync(ID.Value, False).Result
            If reply.Success AndAlso reply.Model IsNot Nothing Then
                Return TryCast(New LKCardTransactionViewModel With {.LKCardTransactionModel = reply.Model}, T)
            End If
        End If
        Return Nothing
    End Function

#Region "Generated Code"


#End Region


End Class
