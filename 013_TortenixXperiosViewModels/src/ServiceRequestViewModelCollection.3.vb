' Four lookup methods fill the collection's VmList from service request lookup records fetched by
' a single Guid key: booker, debtor, prospectus item or resource. Each one optionally clears the
' list, then opens a ServiceRequestProxy using the collection's UseMaster setting and awaits the
' matching lookup call. If the reply fails, the method stops and hands back the converted reply.
' Otherwise it builds a ServiceRequestViewModel for each returned model, passing the collection
' itself as the first argument, and awaits its data load.
Imports System.Collections.Generic
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ServiceRequestViewModelCollection

    ''' <summary>
    ''' With ClearList left at True, the result replaces the list's contents; with False, the lookup
    ''' merges into whatever earlier lookups already loaded.
    ''' </summary>
    Public Async Function GetLookupByBookerAsync(ByVal Booker As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' Clear any previous contents

        If (ClearList) Then
            ' Clearing happens before the proxy call, so a failed lookup leaves the list empty
            ' rather than holding the old entries.
            Me.VmList.Clear
        End If

        ' Load my data and exit if problems develop
        Using poProxy As New ServiceRequestProxy(Me.UseMaster,
                                                 False)
            Dim poReply = Await poProxy.ServiceRequestLookupByBookerAsync(Booker)
            ' The Using block still disposes the proxy on this early return, and nothing from the
            ' reply is loaded.
            If (Not poReply.Success) Then Return poReply.ToServerReplyContext

            ' Retain a list of view models 
            For Each poModel As LKServiceRequestModel In poReply.ModelList
                ' The ID check only runs when ClearList is False. For example, with A and B
                ' already listed and a reply of A and C, only C is wrapped. When ClearList is
                ' True, duplicates inside one reply are not filtered.
                If (ClearList) OrElse (Me.VmList.Any(Function(Entry) Entry.ID = poModel.ID) = False) Then
                    ' Each model is wrapped in a new LKServiceRequestViewModel, and each data load
                    ' is awaited in turn, so the records load one at a time in reply order.
                    Await New ServiceRequestViewModel(Me,
                                                   True,
                                                   Nothing,
                                                   New LKServiceRequestViewModel With {.LKServiceRequestModel = poModel},
                                                   False).InitialiseDataloadAsync
                End If
            Next

            ' Success is reported as a fresh ServerReplyContext that carries none of the proxy
            ' reply's details.
            Return New ServerReplyContext
        End Using
    End Function

    ''' <summary>
    ''' Works like the booker lookup, but with the debtor key.
    ''' </summary>
    Public Async Function GetLookupByDebtorAsync(ByVal Debtor As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' Clear any previous contents
        If (ClearList) Then
            Me.VmList.Clear
        End If

        ' Load my data and exit if problems develop
        Using poProxy As New ServiceRequestProxy(Me.UseMaster,
                                                 False)
            Dim poReply = Await poProxy.ServiceRequestLookupByDebtorAsync(Debtor)
            If (Not poReply.Success) Then Return poReply.ToServerReplyContext

            ' Retain a list of view models 
            For Each poModel As LKServiceRequestModel In poReply.ModelList
                ' When merging, this scan of VmList runs once per returned model, so its cost
                ' grows with both the list size and the reply size.
                If (ClearList) OrElse (Me.VmList.Any(Function(Entry) Entry.ID = poModel.ID) = False) Then
                    Await New ServiceRequestViewModel(Me,
                                                   True,
                                                   Nothing,
                                                   New LKServiceRequestViewModel With {.LKServiceRequestModel = poModel},
                                                   False).InitialiseDataloadAsync
                End If
            Next

            Return New ServerReplyContext
        End Using
    End Function

    ''' <summary>
    ''' Works like the booker lookup, but with the prospectus item key.
    ''' </summary>
    Public Async Function GetLookupByProspectusItemAsync(ByVal ProspectusItem As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' Clear any previous contents

        If (ClearList) Then
            Me.VmList.Clear
        End If

        ' Load my data and exit if problems develop
        Using poProxy As New ServiceRequestProxy(Me.UseMaster,
                                                 False)
            Dim poReply = Await poProxy.ServiceRequestLookupByProspectusItemAsync(ProspectusItem)
            If (Not poReply.Success) Then Return poReply.ToServerReplyContext

            ' Retain a list of view models 
            For Each poModel As LKServiceRequestModel In poReply.ModelList
                ' The same merge rule applies here: existing IDs are skipped only when ClearList
                ' is False.
                If (ClearList) OrElse (Me.VmList.Any(Function(Entry) Entry.ID = poModel.ID) = False) Then
                    Await New ServiceRequestViewModel(Me,
                                                   True,
                                                   Nothing,
                                                   New LKServiceRequestViewModel With {.LKServiceRequestModel = poModel},
                                                   False).InitialiseDataloadAsync
                End If
            Next

            Return New ServerReplyContext
        End Using
    End Function

    ''' <summary>
    ''' Works like the booker lookup, but with the resource key.
    ''' </summary>
    Public Async Function GetLookupByResourceIDAsync(ByVal ResourceID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' Clear any previous contents

        If (ClearList) Then
            Me.VmList.Clear
        End If

        ' Load my data and exit if problems develop
        Using poProxy As New ServiceRequestProxy(Me.UseMaster,
                                                 False)
            Dim poReply = Await poProxy.ServiceRequestLookupByResourceIDAsync(ResourceID)
            If (Not poReply.Success) Then Return poReply.ToServerReplyContext

            ' Retain a list of view models
            For Each poModel As LKServiceRequestModel In poReply.ModelList
                ' The same merge rule applies here, and new IDs are wrapped in reply order.
                If (ClearList) OrElse (Me.VmList.Any(Function(Entry) Entry.ID = poModel.ID) = False) Then
                    Await New ServiceRequestViewModel(Me,
                                                   True,
                                                   Nothing,
                                                   New LKServiceRequestViewModel With {.LKServiceRequestModel = poModel},
                                                   False).InitialiseDataloadAsync
                End If
            Next

            ' The proxy is disposed after this return, once all the awaited data loads have
            ' finished.
            Return New ServerReplyContext
        End Using
    End Function
End Class
