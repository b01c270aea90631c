' Fills this collection with DLInvoiceLineModel lists fetched by one of four keys: TransID,
' LedgerCode, PupilID or Remission. All four methods follow the same sequence: build a new
' DLInvoiceLineProxy, await the matching list call, pass the reply to LoadListAsync, then load
' lookups unless this is a dependency view model. The reply is returned to the caller afterwards.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Partial Public Class DLInvoiceLineViewModelCollection
    Inherits ContactLedgerViewModelCollection

#Region "Generated Code"


    ''' <summary>
    ''' ClearList defaults to False and is passed unchanged to LoadListAsync, so this method does
    ''' not decide itself whether the existing items are kept.
    ''' </summary>
    Public Async Function GetItemsByTransIDAsync(TransID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Models.DLInvoiceLineModel))
        ' A new proxy is created on every call, built with this collection's UseMaster setting.
        Dim model = Await (New DLInvoiceLineProxy(Me.UseMaster, False)).GetDLInvoiceLineModelListByTransIDAsync(TransID)
        Await Me.LoadListAsync(model, ClearList)
        ' Dependency view models skip lookup loading, so LookupsLoaded keeps its previous value
        ' for them.
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If
        ' This is the same reply object that was passed to LoadListAsync.
        Return model
    End Function

    ''' <summary>
    ''' Follows the same steps as GetItemsByTransIDAsync, but queries by LedgerCode.
    ''' </summary>
    Public Async Function GetItemsByLedgerCodeAsync(LedgerCode As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Models.DLInvoiceLineModel))
        Dim model = Await (New DLInvoiceLineProxy(Me.UseMaster, False)).GetDLInvoiceLineModelListByLedgerCodeAsync(LedgerCode)
        Await Me.LoadListAsync(model, ClearList)
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If
        Return model
    End Function

    ''' <summary>
    ''' Follows the same steps, but queries by PupilID.
    ''' </summary>
    Public Async Function GetItemsByPupilIDAsync(PupilID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Models.DLInvoiceLineModel))
        Dim model = Await (New DLInvoiceLineProxy(Me.UseMaster, False)).GetDLInvoiceLineModelListByPupilIDAsync(PupilID)
        Await Me.LoadListAsync(model, ClearList)
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If
        Return model
    End Function

    ''' <summary>
    ''' Follows the same steps, but queries by Remission.
    ''' </summary>
    Public Async Function GetItemsByRemissionAsync(Remission As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Models.DLInvoiceLineModel))
        Dim model = Await (New DLInvoiceLineProxy(Me.UseMaster, False)).GetDLInvoiceLineModelListByRemissionAsync(Remission)
        Await Me.LoadListAsync(model, ClearList)
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If
        Return model
    End Function

#End Region

End Class
