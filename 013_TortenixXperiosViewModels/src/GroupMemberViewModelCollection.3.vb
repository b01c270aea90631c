' Loads group member lookup records through GroupMemberProxy into this collection, filtered by one
' of four Guid keys. The four methods share one path: optionally clear VmList, open a proxy with
' UseMaster, await the lookup, and return the reply's context on failure. On success, each
' LKGroupMemberModel is wrapped in an LKGroupMemberViewModel and passed to a new
' GroupMemberViewModel owned by this collection, whose InitialiseDataloadAsync is awaited. With
' ClearList False, records whose Id is already in VmList are skipped, so repeated calls merge
' their results.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberViewModelCollection

    Public Async Function GetLookupByInviteAuditionApplicantAsync(InviteAuditionApplicant As Guid,
                                                 Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' Clearing happens before the server call, so a failed lookup still leaves the list empty.
        If (ClearList = True) Then
            VmList.Clear()
        End If

        ' The Using block disposes the proxy on the early failure return as well as after the
        ' loop.
        Using DalProxy As New GroupMemberProxy(Me.UseMaster, False)
            Dim Reply = Await DalProxy.GroupMemberLookupByInviteAuditionApplicantAsync(InviteAuditionApplicant)
            ' On failure no view models are built, and the caller gets the proxy's own failure
            ' context.
            If Not (Reply.Success) Then
                Return Reply.ToServerReplyContext()
            End If

            For Each modelItem As LKGroupMemberModel In Reply.ModelList
                If (ClearList = False) Then
                    ' The Id check runs only in append mode, because a cleared list holds no
                    ' earlier items. For example, if VmList already holds Id A and the reply holds
                    ' A and B, only B gets a view model.
                    If (Me.VmList.Any(Function(p) p.Id = modelItem.Id)) Then Continue For
                End If

                ' Each view model is awaited in turn, so loads run one at a time in reply order.
                Await (New GroupMemberViewModel(Me, True, Nothing, New LKGroupMemberViewModel With {.LKGroupMemberModel = modelItem}, False)).InitialiseDataloadAsync
            Next
        End Using

        ' Success returns a new default ServerReplyContext rather than converting the proxy reply.
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Same flow as the method above, filtered by the Booker key.
    ''' </summary>
    Public Async Function GetLookupByBookerAsync(Booker As Guid,
                                                 Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If (ClearList = True) Then
            VmList.Clear()
        End If

        Using DalProxy As New GroupMemberProxy(Me.UseMaster, False)
            Dim Reply = Await DalProxy.GroupMemberLookupByBookerAsync(Booker)
            If Not (Reply.Success) Then
                Return Reply.ToServerReplyContext()
            End If

            For Each modelItem As LKGroupMemberModel In Reply.ModelList
                If (ClearList = False) Then
                    If (Me.VmList.Any(Function(p) p.Id = modelItem.Id)) Then Continue For
                End If

                Await (New GroupMemberViewModel(Me, True, Nothing, New LKGroupMemberViewModel With {.LKGroupMemberModel = modelItem}, False)).InitialiseDataloadAsync
            Next
        End Using

        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Same flow, filtered by the Bursary1 key.
    ''' </summary>
    Public Async Function GetLookupByBursary1Async(Bursary1 As Guid,
                                                 Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If (ClearList = True) Then
            VmList.Clear()
        End If

        Using DalProxy As New GroupMemberProxy(Me.UseMaster, False)
            Dim Reply = Await DalProxy.GroupMemberLookupByBursary1Async(Bursary1)
            If Not (Reply.Success) Then
                Return Reply.ToServerReplyContext()
            End If

            For Each modelItem As LKGroupMemberModel In Reply.ModelList
                If (ClearList = False) Then
                    If (Me.VmList.Any(Function(p) p.Id = modelItem.Id)) Then Continue For
                End If

                Await (New GroupMemberViewModel(Me, True, Nothing, New LKGroupMemberViewModel With {.LKGroupMemberModel = modelItem}, False)).InitialiseDataloadAsync
            Next
        End Using

        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Same flow, filtered by the Bursary2 key.
    ''' </summary>
    Public Async Function GetLookupByBursary2Async(Bursary2 As Guid,
                                                Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If (ClearList = True) Then
            VmList.Clear()
        End If

        Using DalProxy As New GroupMemberProxy(Me.UseMaster, False)
            Dim Reply = Await DalProxy.GroupMemberLookupByBursary2Async(Bursary2)
            If Not (Reply.Success) Then
                Return Reply.ToServerReplyContext()
            End If

            For Each modelItem As LKGroupMemberModel In Reply.ModelList
                If (ClearList = False) Then
                    If (Me.VmList.Any(Function(p) p.Id = modelItem.Id)) Then Continue For
                End If

                Await (New GroupMemberViewModel(Me, True, Nothing, New LKGroupMemberViewModel With {.LKGroupMemberModel = modelItem}, False)).InitialiseDataloadAsync
            Next
        End Using

        Return New ServerReplyContext
    End Function


End Class
