Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class RequestConnectionViewModelCollection
    Inherits ListBaseViewModelCollection(Of RequestConnectionViewModel)

    ''' <summary>
    ''' Predicate is passed unchanged to the lookup, and the default empty string is sent as is.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' Clearing happens before the service call, so a failed lookup with ClearList True leaves
        ' the list empty; with False the existing items stay and new ones are appended.
        If ClearList Then
            VmList.Clear()
        End If
        ' Using disposes the proxy on every exit, including the early error return.
        Using LkModelProxy As New DataProxy.RequestConnectionProxy(UseMaster, False)
            Dim StoredProxyResponse = Await LkModelProxy.RequestConnectionLookupAsync(Predicate)
            If StoredProxyResponse.Success = False Then
                ' This return skips RefreshCollectionList, so the current record is not
                ' re-evaluated after a failure.
                Return StoredProxyResponse.ToServerReplyContext 'Client call returned error so exit sub now.
            End If
            'We have successfully retrieved models from the database so convert them to view models and add to the list.
            For Each Lk As LKRequestConnectionModel In StoredProxyResponse.ModelList
                Dim VM As New RequestConnectionViewModel(Me, True, Nothing, New LKRequestConnectionViewModel With {.LKRequestConnectionModel = Lk}, False)
                ' Each item's details are loaded one at a time and awaited in turn, so a slow load
                ' delays the items after it.
                Await VM.InitialiseDataloadAsync()
            Next
        End Using

        ' KeepCurrent is used so the reload does not move the selection to a different record.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.KeepCurrent)
        ' An empty reply context signals success to the caller, even when the lookup found no
        ' records.
        Return New ServerReplyContext()
    End Function
    Public Async Function GetLookupByActivityPlanAsync(ActivityPlan As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            VmList.Clear()
        End If
        Using LkModelProxy As New DataProxy.RequestConnectionProxy(UseMaster, False)
            Dim StoredProxyResponse = Await LkModelProxy.RequestConnectionLookupByActivityPlanAsync(ActivityPlan)
            If StoredProxyResponse.Success = False Then
                Return StoredProxyResponse.ToServerReplyContext 'Client call returned error so exit sub now.
            End If
            'We have successfully retrieved models from the database so convert them to view models and add to the list.
            For Each Lk As LKRequestConnectionModel In StoredProxyResponse.ModelList
                ' This check runs only when appending; after a clear there is nothing earlier to
                ' compare against.
                If ClearList = False AndAlso VmList.Any(Function(M) M.Equals(Lk)) = True Then
                    Continue For
                End If
                Dim VM As New RequestConnectionViewModel(Me, True, Nothing, New LKRequestConnectionViewModel With {.LKRequestConnectionModel = Lk}, False)
                Await VM.InitialiseDataloadAsync()
            Next
        End Using

        Return New ServerReplyContext()
    End Function
    Public Async Function GetLookupByContactIDAsync(ContactID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            VmList.Clear()
        End If
        Using LkModelProxy As New DataProxy.RequestConnectionProxy(UseMaster, False)
            Dim StoredProxyResponse = Await LkModelProxy.RequestConnectionLookupByContactIDAsync(ContactID)
            If StoredProxyResponse.Success = False Then
                Return StoredProxyResponse.ToServerReplyContext 'Client call returned error so exit sub now.
            End If
            'We have successfully retrieved models from the database so convert them to view models and add to the list.
            For Each Lk As LKRequestConnectionModel In StoredProxyResponse.ModelList
                If ClearList = False AndAlso VmList.Any(Function(M) M.Equals(Lk)) = True Then
                    Continue For
                End If
                Dim VM As New RequestConnectionViewModel(Me, True, Nothing, New LKRequestConnectionViewModel With {.LKRequestConnectionModel = Lk}, False)
                Await VM.InitialiseDataloadAsync()
            Next
        End Using

        Return New ServerReplyContext()
    End Function
    Public Async Function GetLookupByEthnicGroupAsync(EthnicGroup As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            VmList.Clear()
        End If
        Using LkModelProxy As New DataProxy.RequestConnectionProxy(UseMaster, False)
            Dim StoredProxyResponse = Await LkModelProxy.RequestConnectionLookupByEthnicGroupAsync(EthnicGroup)
            If StoredProxyResponse.Success = False Then
                Return StoredProxyResponse.ToServerReplyContext 'Client call returned error so exit sub now.
            End If
            'We have successfully retrieved models from the database so convert them to view models and add to the list.
            For Each Lk As LKRequestConnectionModel In StoredProxyResponse.ModelList
                If ClearList = False AndAlso VmList.Any(Function(M) M.Equals(Lk)) = True Then
                    Continue For
                End If
                Dim VM As New RequestConnectionViewModel(Me, True, Nothing, New LKRequestConnectionViewModel With {.LKRequestConnectionModel = Lk}, False)
                Await VM.InitialiseDataloadAsync()
            Next
        End Using

        Return New ServerReplyContext()
    End Function

End Class
