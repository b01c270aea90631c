' Keeps a collection of invoice-line view models in step with the server. Loaded models are
' matched to existing view models by TransLineID, and each one is then initialised and has its
' linked tables fetched. Saving walks the list and sends each changed model to the proxy as a
' delete, insert or update, stopping at the first failure. A lookup by transaction ID replaces the
' list contents with lookup-backed view models.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataCore
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.ModelCore
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DLInvoiceLineViewModelCollection
    Inherits ContactLedgerViewModelCollection

#Region "Collection Updates"

    Public Async Function LoadDependantListAsync(ItemList As List(Of DLInvoiceLineModel)) As Task

        For Each Item In ItemList

            ' Matching on TransLineID lets a reload reuse the existing view model and swap in the
            ' new model, while unmatched lines get a fresh view model.
            Dim ItemViewModel As DLInvoiceLineViewModel = Me.VmList.Where(Function(x As DLInvoiceLineViewModel) x.TransLineID = Item.TransLineID).FirstOrDefault

            If ItemViewModel Is Nothing Then

                ItemViewModel = New DLInvoiceLineViewModel(Me, True, Item, Nothing, False)
            Else

                ItemViewModel.ItemModel = Item

            End If

            ' Both calls are awaited in turn, so the initial data load finishes before linked
            ' tables are fetched for the same item.
            Await ItemViewModel.InitialiseDataloadAsync()
            Await ItemViewModel.GetLinkedTablesAsync

        Next


    End Function

    Public Overrides Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.UpdateDelete) As Task(Of Core.ServerReplyContext)

        Dim ServerReply As Core.ServerReplyContext = Nothing

        Dim DLInvoiceLineProxy = New DLInvoiceLineProxy

        ' Only models that are present and flagged for the given ObjectStateAction are sent, so an
        ' unchanged line is skipped.
        Dim DLInvoiceLineModelList = New List(Of DLInvoiceLineModel)(From DLInvoiceLineViewModel In VmList Where DLInvoiceLineViewModel.ItemModelBase IsNot Nothing AndAlso DLInvoiceLineViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction) Select CType(DLInvoiceLineViewModel.ItemModelBase, DLInvoiceLineModel))

        For Each DLInvoiceLine In DLInvoiceLineModelList

            If DLInvoiceLine.IsDeleteRequired Then

                ServerReply = Await DLInvoiceLineProxy.DLInvoiceLineDeleteAsync(DLInvoiceLine)

            Else

                ' Comparing a Date to Nothing tests for its default value, so a line that never
                ' got a creation date is inserted rather than updated.
                If DLInvoiceLine.CreationDate = Nothing Then

                    ServerReply = Await DLInvoiceLineProxy.DLInvoiceLineInsertAsync(DLInvoiceLine)

                Else

                    ServerReply = Await DLInvoiceLineProxy.DLInvoiceLineUpdateAsync(DLInvoiceLine)

                End If

            End If

            ' Returns at the first failed reply, so the lines after it are not sent.
            If ServerReply.Success = False Then

                Return ServerReply.ToServerReplyContext

            End If

        Next

        ' Nothing here means no line needed saving, which counts as success.
        If ServerReply Is Nothing Then

            Return ServerReplyContext.Successful

        Else


            Return ServerReply.ToServerReplyContext

        End If

    End Function

    Public Async Function GetLookupItemsFromInvoiceTransIDAsync(TransID As Guid) As Task(Of ServerReplyContext)

        With Await New DLInvoiceLineProxy().DLInvoiceLineLookupByTransIDAsync(TransID)


            ' On failure the existing list is left as it was, and the reply is still returned.
            If .Success = True Then

                VmList.Clear()

                For Each Model In .ModelList

                    Dim LKVM = New LKDLInvoiceLineViewModel With {.LKDLInvoiceLineModel = Model}

                    Dim Item = New DLInvoiceLineViewModel(Me, True, Nothing, LKVM, False)

                Next

                Await SetCurrentListItemAsync(SetCurrentRecordEnum.Current, True)

            End If

            Return .ToServerReplyContext

        End With

    End Function

#End Region

End Class
