' Fetches invoice line models from the server by one filter key (service type, subsidy, VAT code,
' or source type and ID) and turns them into view models in this collection. Each fetch method
' builds a proxy with UseMaster, awaits the list, passes it to LoadListAsync, then loads lookups
' unless this collection is a dependency view model. The raw reply is returned, so callers must
' check Success themselves.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class DLInvoiceLineViewModelCollection
    Inherits ContactLedgerViewModelCollection

    ''' <summary>
    ''' ClearList defaults to False here, so repeated calls add to VmList unless the caller asks for
    ''' a clear; the three fetch methods below follow the same pattern.
    ''' </summary>
    Public Async Function GetItemsByServiceTypeAsync(ServiceType As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))
        Dim Reply As ServerModelListReplyContext(Of DLInvoiceLineModel) = Await New DataProxy.DLInvoiceLineProxy(Me.UseMaster).GetDLInvoiceLineModelListByServiceTypeAsync(ServiceType)
        Await LoadListAsync(Reply, ClearList)
        ' Lookups are loaded after every fetch, even one whose reply failed, and LookupsLoaded
        ' keeps the latest result.
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return Reply
    End Function

    Public Async Function GetItemsBySubsidyAsync(Subsidy As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))
        Dim Reply As ServerModelListReplyContext(Of DLInvoiceLineModel) = Await New DataProxy.DLInvoiceLineProxy(Me.UseMaster).GetDLInvoiceLineModelListBySubsidyAsync(Subsidy)
        Await LoadListAsync(Reply, ClearList)
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return Reply
    End Function
    Public Async Function GetItemsByVATCodeAsync(VATCode As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))
        Dim Reply As ServerModelListReplyContext(Of DLInvoiceLineModel) = Await New DataProxy.DLInvoiceLineProxy(Me.UseMaster).GetDLInvoiceLineModelListByVATCodeAsync(VATCode)
        Await LoadListAsync(Reply, ClearList)
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return Reply
    End Function

    Public Async Function GetItemsBySourceTypeSourceIDAsync(SourceType As Byte, SourceID As System.Nullable(Of Guid), Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLInvoiceLineModel))
        Dim Reply As ServerModelListReplyContext(Of DLInvoiceLineModel) = Await New DataProxy.DLInvoiceLineProxy(Me.UseMaster).GetDLInvoiceLineModelListBySourceTypeSourceIDAsync(SourceType, SourceID)
        Await LoadListAsync(Reply, ClearList)
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return Reply
    End Function

#Region "Load data"

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of DLInvoiceLineModel), Optional ClearList As Boolean = True) As Task
        ' On a failed reply nothing changes: the list is not cleared and no change is announced,
        ' so the old rows stay.
        If ServerReply.Success Then
            If ClearList Then
                Me.VmList.Clear()
            End If

            For Each Model As DLInvoiceLineModel In ServerReply.ModelList
                ' The loop itself never adds to VmList; each new view model receives this
                ' collection as its first argument.
                Await (New DLInvoiceLineViewModel(Me, True, Model)).InitialiseDataloadAsync()
            Next

            ' Both the full and the filtered list are announced once, after the whole batch.
            Me.RaisePropertyChanged(NameOf(Me.VmList))
            Me.RaisePropertyChanged(NameOf(Me.VmFilteredList))
        End If

    End Function

#End Region

End Class
