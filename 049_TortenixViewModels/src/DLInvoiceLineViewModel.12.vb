' Loads one invoice line through DLInvoiceLineProxy, writes edits back through the same kind of
' proxy, and mirrors each successful save into a synchronization table. The ID overload of GetItem
' stores the ID and hands off to the parameterless overload. That overload loads lookups only when
' the item has no parent collection, fetches the model, then runs the linked-table and after-load
' hooks. Save runs validation, the before-update hook, the server update and the after-update hook
' in that order, and stops at the first reply that fails. Only after all of them succeed does it
' pass its proxy to UpdateLKData.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Zendevio.ViewModels
Imports Tortenix.Core.ViewModels
Partial Public Class DLInvoiceLineViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Data Load Methods"

#Region "GetItem Methods"
    'Gets the DLInvoiceLine data based upon current ID
    ''' <summary>
    ''' Loads a single DLInvoiceLine into the view model from the DLInvoiceLine data Model based upon its ID.
    ''' The ID is populated before this method is called
    ''' </summary>
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The ID has to be set first, because the parameterless overload reads Me.ID for the
        ' fetch.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function
    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is needed, a new, empty reply context is returned and no server call is
        ' made.
        If Not UpdateRequired() Then Return New ServerReplyContext
        If ParentCollection Is Nothing Then
            'Don't reload LookupSource lists if method called from ParentCollection
            Me.LookupsLoaded = Me.LookupsLoaded Or Await LoadLookups()
        End If

        'Load the ItemModel
        BeforeGetItem()
        Dim DLInvoiceLineProxy As New DLInvoiceLineProxy
        Dim getResult = Await DLInvoiceLineProxy.GetDLInvoiceLineAsync(Me.ID, False)
        If Not getResult.Success Then Return getResult.ToServerReplyContext
        ' A successful reply that carries no model is turned into a failure with a not-found
        ' ErrorContext, so callers get one error path instead of a Nothing ItemModel.
        If getResult.Model Is Nothing Then
            getResult.ResultInformation = ""
            getResult.Success = False
            getResult.ErrorContext = New ErrorContext($"DLInvoiceLine with ID {Me.ID} not found", "", "")
            Return getResult.ToServerReplyContext
        End If
        ' ItemModel is replaced only after both checks pass, so a failed or empty fetch leaves the
        ' previously loaded model in place.
        Me.ItemModel = getResult.Model

        ' 2/ Load Linked Tables dbContext Model
        LoadLinkedTables()

        'I cannot find an instance of where this is required.
        AfterGetItem()
        'Refresh View
        RaisePropertyChanged("")
        ' Modified is cleared last so that the freshly loaded state counts as unchanged.
        Modified = False

        Return getResult.ToServerReplyContext

    End Function
#End Region '"GetItem Methods"
#End Region 'Data Load Methods

#Region "Data Write Methods"

    'Save Methods
#Region "Save Methods"
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        ' Each stage's reply overwrites serverReplyContext, and any failure returns that stage's
        ' reply as it is. The update is therefore skipped when validation or the before-update
        ' hook fails.
        Dim serverReplyContext = OKToSave()
        If Not serverReplyContext.Success Then Return serverReplyContext

        serverReplyContext = Await BeforeUpdateUserCode()

        If serverReplyContext.Success Then
            'Create the Rest API call
            Dim proxy As New DLInvoiceLineProxy

            serverReplyContext = Await proxy.UpdateDLInvoiceLineAsync(ItemModel, False)

            If serverReplyContext.Success Then

                serverReplyContext = Await AfterUpdateUserCode()

                If serverReplyContext.Success Then
                    ' Modified is cleared before the sync write. UpdateLKData returns no result
                    ' that is checked here, so the sync step never changes the reply that Save
                    ' returns.
                    Modified = False
                    Await UpdateLKData(proxy)
                End If

            End If
        End If

        Return serverReplyContext

    End Function
#End Region 'Save Methods
#End Region 'Data Write Methods

#Region "Update the Synchronization Table"
    'Copies the data to the synchronization table
    Public Async Function UpdateLKData(DLInvoiceLineProxy As DLInvoiceLineProxy) As Task
        ' Added or modified items take precedence, so the delete branch runs only when
        ' WasAddedOrModified is false and WasDeleted is true. If neither flag is set, nothing is
        ' sent.
        If ItemModel.WasAddedOrModified Then
            ' The sync copy is built from this view model's own properties, field by field, so any
            ' new column must also be added here to reach the sync table.
            Dim syncDLInvoiceLine As New syncDLInvoiceLineModel
            syncDLInvoiceLine.TransLineID = TransLineID
            syncDLInvoiceLine.TransID = TransID
            syncDLInvoiceLine.TransLineNo = TransLineNo
            syncDLInvoiceLine.TransDate = TransDate
            syncDLInvoiceLine.Status = Status
            syncDLInvoiceLine.VATCode = VATCode
            syncDLInvoiceLine.VATRate = VATRate
            syncDLInvoiceLine.Cost = Cost
            syncDLInvoiceLine.Bursary1 = Bursary1
            syncDLInvoiceLine.Bursary2 = Bursary2
            syncDLInvoiceLine.Bursary1Amt = Bursary1Amt
            syncDLInvoiceLine.Bursary2Amt = Bursary2Amt
            syncDLInvoiceLine.Remission = Remission
            syncDLInvoiceLine.RemissionAmt = RemissionAmt
            syncDLInvoiceLine.DiscountCodeID = DiscountCodeID
            syncDLInvoiceLine.DiscountCodeAmt = DiscountCodeAmt
            syncDLInvoiceLine.DiscountDsc = DiscountDsc
            syncDLInvoiceLine.Discount = Discount
            syncDLInvoiceLine.GoodsValue = GoodsValue
            syncDLInvoiceLine.VATValue = VATValue
            syncDLInvoiceLine.Narrative = Narrative
            syncDLInvoiceLine.LedgerCode = LedgerCode
            syncDLInvoiceLine.CreatedBy = CreatedBy
            syncDLInvoiceLine.AuthorisedDate = AuthorisedDate
            syncDLInvoiceLine.AuthorisedBy = AuthorisedBy
            syncDLInvoiceLine.AdjReason = AdjReason
            syncDLInvoiceLine.ServiceType = ServiceType
            syncDLInvoiceLine.SourceType = SourceType
            syncDLInvoiceLine.SourceID = SourceID
            Dim result = Await DLInvoiceLineProxy.UpdateDLInvoiceLineToSyncAsync(True, syncDLInvoiceLine, False)
        Else
            If ItemModel.WasDeleted Then
                ' The sync delete is keyed on TransLineID alone, and its result is not examined.
                Dim results = Await DLInvoiceLineProxy.DeleteDLInvoiceLineToSyncAsync(True, TransLineID, False)
            End If
        End If
    End Function
#End Region

End Class
