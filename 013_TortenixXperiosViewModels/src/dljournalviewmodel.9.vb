' Loads one DLJournal record into this view model and supplies overridable match predicates for
' its Debtor and DLInvoice links. LoadItemAsync stores the dependants mask and stops early unless
' an update is required. It loads lookups only when there is no parent collection, then fetches
' the record through the proxy. On success it loads linked tables and detail items, then clears
' Modified.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class DLJournalViewModel
    Inherits ContactLedgerViewModel

#Region "LoadItemModelAsync routine"

    Protected Overrides Async Function LoadItemAsync(objectID As ItemIDType, includeDependantsMask As Integer) As Task(Of ServerReplyContext)

        Me.IncludeDependantsMask = includeDependantsMask

        ' Returns a new empty reply without calling the proxy.
        If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext()

        'load referenced lookups
        If Me.ParentCollection Is Nothing Then

            ' A view model inside a parent collection skips lookup loading here.
            Me.LookupsLoaded = Await LoadLookupsAsync()

        End If

        'get the item
        BeforeGetItem()
        Dim replyctx = Await New DLJournalProxy(UseMaster, False).GetDLJournalModelAsync(objectID)
        If replyctx.Success Then
            ' A successful call with no model becomes a failure, so ID 42 reports "DLJournal with
            ' ID 42 not found" and ItemModel keeps its previous value.
            If replyctx.Model Is Nothing Then
                replyctx.ResultInformation = ""
                replyctx.Success = False
                replyctx.ErrorContext = New ErrorContext(String.Format("DLJournal with ID {0} not found", objectID), "", "")
                Return replyctx.ToServerReplyContext()
            Else
                Me.ItemModel = replyctx.Model
            End If

            'load tables linked by the object
            Await LoadLinkedTablesAsync()

            'items for detail reports 
            Await AfterGetItemAsync()

            'done loading
            Me.Modified = False

        End If

        ' After a failed proxy call, ItemModel, linked tables and Modified are left untouched.
        Return replyctx.ToServerReplyContext()

    End Function

#End Region


#Region "DataObject-Specific Filter/Join Routines"


    Protected Overridable Function __Debtor_DebtorLKEnsureLoadedModelJoinCriteriaFunc(debtorModel As DebtorModel, dljournalModel As DLJournalModel) As Boolean
        ' Both the deleted flag and the ID must agree, so a deleted debtor never matches a live
        ' link with the same ID.
        Return debtorModel.Deleted = dljournalModel.Debtor_DebtorLKDeleted AndAlso
            debtorModel.Identifier = dljournalModel.Debtor_DebtorLKID
    End Function

    Protected Overridable Function __Debtor_DebtorLKLoadedFilterFunc(debtorModel As DebtorModel, dljournalModel As DLJournalModel) As Boolean
        ' An ID of zero counts as no link, and the debtor argument is ignored.
        Return dljournalModel.Debtor_DebtorLKID <> 0
    End Function

    ''' <summary>
    ''' Returns False here, so no debtor matches the null case.
    ''' </summary>
    Protected Overridable Function __Debtor_DebtorLKNullFilterFunc(debtorModel As DebtorModel, dljournalModel As DLJournalModel) As Boolean
        'Add filter that always evaluates to True if model properties can be null.
        'Normally overwritten in specific objects.
        Return False
    End Function


    Protected Overridable Function __InvoiceTransID_DLInvoiceLKEnsureLoadedModelJoinCriteriaFunc(dlinvoiceModel As DLInvoiceModel, dljournalModel As DLJournalModel) As Boolean
        ' Matches on the same deleted-flag and ID pair as the debtor join.
        Return dlinvoiceModel.Deleted = dljournalModel.InvoiceTransID_DLInvoiceLKDeleted AndAlso
            dlinvoiceModel.Identifier = dljournalModel.InvoiceTransID_DLInvoiceLKID
    End Function

    Protected Overridable Function __InvoiceTransID_DLInvoiceLKLoadedFilterFunc(dlinvoiceModel As DLInvoiceModel, dljournalModel As DLJournalModel) As Boolean
        ' An ID of zero counts as no invoice link.
        Return dljournalModel.InvoiceTransID_DLInvoiceLKID <> 0
    End Function

    Protected Overridable Function __InvoiceTransID_DLInvoiceLKNullFilterFunc(dlinvoiceModel As DLInvoiceModel, dljournalModel As DLJournalModel) As Boolean
        'Add filter that always evaluates to True if model properties can be null.
        'Normally overwritten in specific objects.
        Return False
    End Function


#End Region

End Class
