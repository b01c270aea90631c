' Fetches event delegate records through an EventDelegateProxy and feeds each reply into this
' collection through LoadListAsync. Every method opens its own proxy, built from UseMaster, inside
' a Using block, so the proxy is disposed once the awaited fetch and load finish or throw.
' GetListAsync pages through records and honours XperiosViewModel.IncludeArchive, while the other
' methods filter by a single Guid key. The filtered loaders also refresh lookups from the base
' class unless the collection is a dependancy view model.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class EventDelegateViewModelCollection

#Region "Loading"

    Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)
        Using p As New EventDelegateProxy(Me.UseMaster)
            Dim _server_reply As ServerModelListReplyContext(Of EventDelegateModel) = Await p.GetEventDelegateModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

            ' Only the first page passes True here: Offset 0 with Take 50 gives True, while Offset
            ' 50 with Take 50 gives False.
            Await Me.LoadListAsync(_server_reply, (Offset = 0))

            ' Callers get the reply converted with ToServerReplyContext, not the typed model list
            ' that the filtered loaders return.
            Return _server_reply.ToServerReplyContext
        End Using

    End Function

    Public Async Function GetItemsByBursary1Async(ByVal Bursary1 As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))
        Using p As New EventDelegateProxy(Me.UseMaster)
            Dim _server_reply As ServerModelListReplyContext(Of EventDelegateModel) = Await p.GetEventDelegateModelListByBursary1Async(Bursary1)

            ' ClearList defaults to False, so the flag passed here is False unless the caller sets
            ' it.
            Await Me.LoadListAsync(_server_reply, ClearList)

            ' A dependancy view model skips this step and keeps whatever LookupsLoaded value it
            ' already had.
            If Not Me.IsDependancyViewModel Then
                Me.LookupsLoaded = Await MyBase.LoadLookupsAsync
            End If

            Return _server_reply
        End Using
    End Function

    Public Async Function GetItemsByBursary2Async(ByVal Bursary2 As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))
        Using p As New EventDelegateProxy(Me.UseMaster)
            Dim _server_reply As ServerModelListReplyContext(Of EventDelegateModel) = Await p.GetEventDelegateModelListByBursary2Async(Bursary2)

            Await Me.LoadListAsync(_server_reply, ClearList)

            If Not Me.IsDependancyViewModel Then
                Me.LookupsLoaded = Await MyBase.LoadLookupsAsync
            End If

            Return _server_reply
        End Using
    End Function

    Public Async Function GetItemsByBookerAsync(ByVal Booker As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))
        Using p As New EventDelegateProxy(Me.UseMaster)
            Dim _server_reply As ServerModelListReplyContext(Of EventDelegateModel) = Await p.GetEventDelegateModelListByBookerAsync(Booker)

            Await Me.LoadListAsync(_server_reply, ClearList)

            If Not Me.IsDependancyViewModel Then
                Me.LookupsLoaded = Await MyBase.LoadLookupsAsync
            End If

            Return _server_reply
        End Using
    End Function

    Public Async Function GetItemsByDebtorAsync(ByVal Debtor As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))
        Using p As New EventDelegateProxy(Me.UseMaster)
            Dim _server_reply As ServerModelListReplyContext(Of EventDelegateModel) = Await p.GetEventDelegateModelListByDebtorAsync(Debtor)

            Await Me.LoadListAsync(_server_reply, ClearList)

            If Not Me.IsDependancyViewModel Then
                Me.LookupsLoaded = Await MyBase.LoadLookupsAsync
            End If

            Return _server_reply
        End Using
    End Function

#End Region

End Class
