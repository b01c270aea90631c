' Extends the invoice-line view model with saving, offline sync and lookup loading. The
' one-argument save recalculates VAT and gives a line with no workflow state the UnPosted state
' before the base save runs. The two-argument save runs a chain of steps: the before-update hook,
' the proxy update, the after-update hook, clearing Modified, and refreshing lookups. It stops at
' the first reply that fails. After changes are saved, the line is copied into a new model and
' queued for offline sync, or only its TransLineID is queued for deletion. The lookup methods
' fetch the subsidy line and the pupil contact through proxies and send any failures to the shared
' error display.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Partial Class DLInvoiceLineViewModel



    Public Sub New()
    End Sub


    ''' <summary>
    ''' After the base check, a line read from the database with no workflow state gets UnPosted,
    ''' the same default the save applies.
    ''' </summary>
    Public Overrides Sub ExistsInDatabase()

        MyBase.ExistsInDatabase()

        If WorkflowState.Equals(Tortenix.Core.ModelWorkFlowState.None) Then
            WorkflowState = Tortenix.Core.ModelWorkFlowState.UnPosted
        End If
    End Sub


    Public Overrides Async Function UpdateModelAsync(
        proxy As IDataProxy
    ) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        ' VAT is recalculated before the state default and the base save, so the base update sees
        ' the new values.
        Await CalculateVATAsync()

        If WorkflowState = Core.ModelWorkFlowState.None Then
            WorkflowState = Core.ModelWorkFlowState.UnPosted
        End If

        Return Await MyBase.UpdateModelAsync(proxy)
    End Function

    Public Overrides Async Function AfterSaveChangesAsync() As Task
        ' Added or modified lines are synced as a full copy and deleted lines by ID only;
        ' unchanged lines queue nothing.
        If ItemModel.WasAddedOrModified() Then

            ' The sync model is built field by field from this view model, so a new line field
            ' must also be copied here or the sync copy will not have it.
            Dim DLInvoiceLine As DLInvoiceLineModel =
                    New DLInvoiceLineModel With {.TransLineID = Me.TransLineID}

            DLInvoiceLine.TransID = Me.TransID
            DLInvoiceLine.TransLineNo = Me.TransLineNo
            DLInvoiceLine.VATCode = Me.VATCode
            DLInvoiceLine.VATRate = Me.VATRate
            DLInvoiceLine.Cost = Me.Cost
            DLInvoiceLine.Subsidy = Me.Subsidy
            DLInvoiceLine.SubsidyAmt = Me.SubsidyAmt
            DLInvoiceLine.SubsidyTransLineID = Me.SubsidyTransLineID
            DLInvoiceLine.Bursary1 = Me.Bursary1
            DLInvoiceLine.Bursary2 = Me.Bursary2
            DLInvoiceLine.Bursary1Amt = Me.Bursary1Amt
            DLInvoiceLine.Bursary2Amt = Me.Bursary2Amt
            DLInvoiceLine.Remission = Me.Remission
            DLInvoiceLine.RemissionAmt = Me.RemissionAmt
            DLInvoiceLine.DiscountCodeID = Me.DiscountCodeID
            DLInvoiceLine.DiscountCodeAmt = Me.DiscountCodeAmt
            DLInvoiceLine.DiscountDsc = Me.DiscountDsc
            DLInvoiceLine.SiblingDiscountType = Me.SiblingDiscountType
            DLInvoiceLine.SiblingDiscountValue = Me.SiblingDiscountValue
            DLInvoiceLine.SiblingDiscount = Me.SiblingDiscount
            DLInvoiceLine.MultiDiscountType = Me.MultiDiscountType
            DLInvoiceLine.MultiDiscountValue = Me.MultiDiscountValue
            DLInvoiceLine.MultiDiscount = Me.MultiDiscount
            DLInvoiceLine.Discount = Me.Discount
            DLInvoiceLine.GoodsValue = Me.GoodsValue
            DLInvoiceLine.VATValue = Me.VATValue
            DLInvoiceLine.Narrative = Me.Narrative
            DLInvoiceLine.LedgerCode = Me.LedgerCode
            DLInvoiceLine.ServiceType = Me.ServiceType
            DLInvoiceLine.SourceType = Me.SourceType
            DLInvoiceLine.SourceID = Me.SourceID
            DLInvoiceLine.ActivityRate = Me.ActivityRate
            DLInvoiceLine.PupilID = Me.PupilID
            DLInvoiceLine.PaidValue = Me.PaidValue
            DLInvoiceLine.Reference = Me.Reference
            Await ClientServices.OfflineSyncClient.UpdateDLInvoiceLineToSyncAsync(True, DLInvoiceLine)
        ElseIf ItemModel.WasDeleted() Then

            Await ClientServices.OfflineSyncClient.DeleteDLInvoiceLineToSyncAsync(True, Me.TransLineID)
        End If
    End Function

    Public Overrides Async Function UpdateModelAsync(
        userAccountModel As UserAccountModel,
        proxy As IDataProxy
    ) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        Dim reply As Tortenix.Xperios.Core.ServerReplyContext =
            Await BeforeUpdateUserCodeAsync()

        ' Each stage returns the failing reply at once, so a failed hook or proxy update leaves
        ' Modified set and skips the lookup refresh.
        If reply.Success = False Then Return reply

        Dim invoiceProxy As New DLInvoiceLineProxy(UseMaster, False)

        reply =
            Await invoiceProxy.UpdateDLInvoiceLineAsync(ItemModel)

        If reply.Success = False Then Return reply

        reply =
            Await AfterUpdateUserCodeAsync()

        If reply.Success = False Then Return reply

        ' Modified is cleared only once the hooks and the proxy update have all succeeded.
        MyBase.Modified = False

        ' Lookups are refreshed after the save through the same proxy that did the update.
        Await UpdateLKDataAsync(invoiceProxy)

        Return reply

    End Function


    Protected Overrides Async Function OnExecuteLookupTables(proxy As IDataProxy) As Task(Of Boolean)

        Await MyBase.OnExecuteLookupTables(proxy)

        ' The base result is discarded, so the flag is set and True is returned whenever the base
        ' call completes without throwing.
        LookupsLoaded = True

        Return True
    End Function


    Public Overrides Async Function SubsidyTransLineID_DLInvoiceLineLookUp() As Task

        ' The cached lookup is reused while its ID still matches SubsidyTransLineID; changing the
        ' ID forces a new server fetch.
        If m_SubsidyTransLineID_DLInvoiceLineLK IsNot Nothing AndAlso
            m_SubsidyTransLineID_DLInvoiceLineLK.ID = SubsidyTransLineID Then Return


        Dim dLInvoiceLineProxy As New DLInvoiceLineProxy(UseMaster, False)

        Dim reply As ServerLKModelReplyContext(Of LKDLInvoiceLineModel) =
                Await dLInvoiceLineProxy.DLInvoiceLineLookupItemAsync(SubsidyTransLineID)


        If reply.Success = False Then
            ' On failure the previous cached lookup stays in place.
            BaseViewModel.DisplayErrorMessage("Lookup DLInvoiceLine", reply.ErrorContext, Nothing)

        Else
            m_SubsidyTransLineID_DLInvoiceLineLK = New LKDLInvoiceLineViewModel With {.LKDLInvoiceLineModel = reply.Model}

            ' Both the lookup and its display name are notified so that bindings to either one
            ' refresh.
            Me.RaisePropertyChanged("SubsidyTransLineID_DLInvoiceLineLK")
            Me.RaisePropertyChanged("SubsidyTransLineID_DisplayName")

            LookupPopulated("SubsidyTransLineID_DLInvoiceLineLK")
        End If

    End Function


    Public Overrides Async Function EnsurePupilID_PupilLKLoadedAsync() As Task
        ' Loading is delegated to ContactLedger, which is passed this view model.
        Await ContactLedger.EnsurePupilID_PupilLookupDetailsLoadedAsync(Me)
    End Function

    Public Overrides Async Function EnsurePupilFromSubClassAsync() As Task
        ' Without a pupil ID nothing is fetched and the existing pupil lookup is left unchanged.
        If PupilID.HasValue Then

            Dim reply As ServerLKModelReplyContext(Of LKContactModel) =
                Await New ContactProxy().ContactLookupItemAsync(PupilID.Value)

            If reply.Success Then
                LKPupilContactViewModel = New LKContactViewModel With {.LKContactModel = reply.Model}
            Else
                BaseViewModel.DisplayErrorMessage("Get Pupil Details", reply.ErrorContext, Nothing)
            End If

        End If
    End Function


End Class
