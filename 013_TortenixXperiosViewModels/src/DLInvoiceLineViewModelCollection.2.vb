' Loads invoice line lookups from a DLInvoiceLineProxy, filtered by remission, service type,
' subsidy or VAT code, and wraps each returned LKDLInvoiceLineModel in a DLInvoiceLineViewModel
' tied to this collection. All four methods share one pattern: optionally clear VmList, open a
' proxy with the collection's UseMaster setting, await the lookup, and return the converted reply
' if it failed. On success each model is wrapped and its data load awaited one at a time, in reply
' order.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DLInvoiceLineViewModelCollection
    Inherits ContactLedgerViewModelCollection

    ''' <summary>
    ''' With ClearList left True the list is rebuilt from scratch, while False appends to the
    ''' existing entries and skips any whose TransLineID is already present.
    ''' </summary>
    Public Async Function GetLookupByRemissionAsync(Remission As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' Clearing happens before the server call, so a failed lookup leaves the list empty rather
        ' than holding the old rows.
        If ClearList Then Me.VmList.Clear()

        '//No duplicate objects can be added to the list
        Using oProxy As DLInvoiceLineProxy = New DLInvoiceLineProxy(Me.UseMaster, False)

            Dim oReply = Await oProxy.DLInvoiceLineLookupByRemissionAsync(Remission)
            ' The Using block disposes the proxy on this early return as well as on success.
            If Not oReply.Success Then Return oReply.ToServerReplyContext

            For Each iModel As LKDLInvoiceLineModel In oReply.ModelList
                ' The duplicate check runs only when appending and casts every existing entry to
                ' DLInvoiceLineViewModel. Any other type there throws InvalidCastException.
                ' Example: VmList holds line A and the reply returns A and B, so only B is built.
                If Not ClearList AndAlso Me.VmList.Any(Function(x) DirectCast(x, DLInvoiceLineViewModel).TransLineID = iModel.TransLineID) Then Continue For
                ' The view model receives this collection as its first argument, and the loop
                ' itself never adds to VmList. Each data load finishes before the next model is
                ' handled.
                Await New DLInvoiceLineViewModel(Me, True, Nothing, New LKDLInvoiceLineViewModel With {.LKDLInvoiceLineModel = iModel}, False).InitialiseDataloadAsync
            Next
            ' Success is signalled by a new default ServerReplyContext, not by the proxy's reply.
            Return New ServerReplyContext

        End Using

    End Function
    Public Async Function GetLookupByServiceTypeAsync(ServiceType As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then Me.VmList.Clear()

        '//No duplicate objects can be added to the list
        Using oProxy As DLInvoiceLineProxy = New DLInvoiceLineProxy(Me.UseMaster, False)

            Dim oReply = Await oProxy.DLInvoiceLineLookupByServiceTypeAsync(ServiceType)
            If Not oReply.Success Then Return oReply.ToServerReplyContext

            For Each iModel As LKDLInvoiceLineModel In oReply.ModelList
                ' Same TransLineID skip as in the remission lookup, applied to the service type
                ' results.
                If Not ClearList AndAlso Me.VmList.Any(Function(x) DirectCast(x, DLInvoiceLineViewModel).TransLineID = iModel.TransLineID) Then Continue For
                Await New DLInvoiceLineViewModel(Me, True, Nothing, New LKDLInvoiceLineViewModel With {.LKDLInvoiceLineModel = iModel}, False).InitialiseDataloadAsync
            Next
            Return New ServerReplyContext

        End Using

    End Function
    Public Async Function GetLookupBySubsidyAsync(Subsidy As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then Me.VmList.Clear()

        '//No duplicate objects can be added to the list
        Using oProxy As DLInvoiceLineProxy = New DLInvoiceLineProxy(Me.UseMaster, False)

            Dim oReply = Await oProxy.DLInvoiceLineLookupBySubsidyAsync(Subsidy)
            If Not oReply.Success Then Return oReply.ToServerReplyContext

            For Each iModel As LKDLInvoiceLineModel In oReply.ModelList
                If Not ClearList AndAlso Me.VmList.Any(Function(x) DirectCast(x, DLInvoiceLineViewModel).TransLineID = iModel.TransLineID) Then Continue For
                Await New DLInvoiceLineViewModel(Me, True, Nothing, New LKDLInvoiceLineViewModel With {.LKDLInvoiceLineModel = iModel}, False).InitialiseDataloadAsync
            Next
            Return New ServerReplyContext

        End Using

    End Function
    Public Async Function GetLookupByVATCodeAsync(VATCode As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then Me.VmList.Clear()

        '//No duplicate objects can be added to the list
        Using oProxy As DLInvoiceLineProxy = New DLInvoiceLineProxy(Me.UseMaster, False)

            Dim oReply = Await oProxy.DLInvoiceLineLookupByVATCodeAsync(VATCode)
            If Not oReply.Success Then Return oReply.ToServerReplyContext

            For Each iModel As LKDLInvoiceLineModel In oReply.ModelList
                ' Same TransLineID skip, applied to the VAT code results.
                If Not ClearList AndAlso Me.VmList.Any(Function(x) DirectCast(x, DLInvoiceLineViewModel).TransLineID = iModel.TransLineID) Then Continue For
                Await New DLInvoiceLineViewModel(Me, True, Nothing, New LKDLInvoiceLineViewModel With {.LKDLInvoiceLineModel = iModel}, False).InitialiseDataloadAsync
            Next
            Return New ServerReplyContext

        End Using

    End Function
End Class
