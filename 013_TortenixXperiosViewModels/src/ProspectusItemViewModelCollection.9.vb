' Loads prospectus item lookup records from the server, filtered by one of four activity-rate Guid
' keys, and builds a ProspectusItemViewModel for each record with this collection as its first
' constructor argument. Each method follows the same path: optionally clear VmList, open a
' ProspectusItemProxy with this collection's UseMaster setting, await the matching lookup call,
' then wrap each returned model in an LKProspectusItemViewModel and await its data load. On
' failure the server reply is converted and returned. Passing ClearList False lets results from
' several keys be merged without repeating IDs already in VmList.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ProspectusItemViewModelCollection
    Inherits ListBaseViewModelCollection(Of ProspectusItemViewModel)


#Region "LOOKUPS"


#End Region



#Region "Lookup Anchor"

#Region "Lookup ActivityRate1"

    ''' <summary>
    ''' Returns a new ServerReplyContext when the lookup succeeds, or the converted server reply
    ''' when it fails.
    ''' </summary>
    Public Async Function GetLookupByActivityRate1Async(ByVal ActivityRate1 As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' Clearing happens before the server call, so a failed lookup with ClearList True leaves
        ' VmList empty rather than holding the old items.
        If ClearList Then
            Me.VmList.Clear()
        End If

        ' The Using block disposes the proxy on every exit, including the early Return on failure.
        Using proxy As New ProspectusItemProxy(UseMaster:=Me.UseMaster)
            With (Await proxy.ProspectusItemLookupByActivityRate1Async(ActivityRate1:=ActivityRate1))
                If .Success Then
                    For Each model In .ModelList
                        If ClearList = False Then
                            ' This check runs only when merging. For example, if VmList holds IDs
                            ' A and B and the server returns B and C, B is skipped and only C gets
                            ' a new view model. Each check scans the whole list, so the cost grows
                            ' with list size times result count.
                            If Me.VmList.Any(Function(ctr) ctr.ID = model.ID) Then
                                Continue For
                            End If
                        End If
                        ' Each item's data load is awaited before the next model is processed, so
                        ' items are initialised one at a time in server order.
                        Await New ProspectusItemViewModel(Me, True, Nothing, New LKProspectusItemViewModel() With {.LKProspectusItemModel = model}, False).InitialiseDataloadAsync()
                    Next
                Else
                    ' No partial results exist at this point, because the loop runs only on
                    ' success.
                    Return .ToServerReplyContext
                End If
            End With
        End Using

        Return New ServerReplyContext

    End Function

#End Region

#Region "Lookup ActivityRate2"

    ''' <summary>
    ''' Same flow as the ActivityRate1 lookup, keyed on ActivityRate2.
    ''' </summary>
    Public Async Function GetLookupByActivityRate2Async(ByVal ActivityRate2 As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then
            Me.VmList.Clear()
        End If

        Using proxy As New ProspectusItemProxy(UseMaster:=Me.UseMaster)
            With (Await proxy.ProspectusItemLookupByActivityRate2Async(ActivityRate2:=ActivityRate2))
                If .Success Then
                    For Each model In .ModelList
                        If ClearList = False Then
                            If Me.VmList.Any(Function(ctr) ctr.ID = model.ID) Then
                                Continue For
                            End If
                        End If
                        Await New ProspectusItemViewModel(Me, True, Nothing, New LKProspectusItemViewModel() With {.LKProspectusItemModel = model}, False).InitialiseDataloadAsync()
                    Next
                Else
                    Return .ToServerReplyContext
                End If
            End With
        End Using

        Return New ServerReplyContext

    End Function

#End Region

#Region "Lookup ActivityRate3"

    ''' <summary>
    ''' Same flow as the ActivityRate1 lookup, keyed on ActivityRate3.
    ''' </summary>
    Public Async Function GetLookupByActivityRate3Async(ByVal ActivityRate3 As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then
            Me.VmList.Clear()
        End If

        Using proxy As New ProspectusItemProxy(UseMaster:=Me.UseMaster)
            With (Await proxy.ProspectusItemLookupByActivityRate3Async(ActivityRate3:=ActivityRate3))
                If .Success Then
                    For Each model In .ModelList
                        If ClearList = False Then
                            If Me.VmList.Any(Function(ctr) ctr.ID = model.ID) Then
                                Continue For
                            End If
                        End If
                        Await New ProspectusItemViewModel(Me, True, Nothing, New LKProspectusItemViewModel() With {.LKProspectusItemModel = model}, False).InitialiseDataloadAsync()
                    Next
                Else
                    Return .ToServerReplyContext
                End If
            End With
        End Using

        Return New ServerReplyContext

    End Function

#End Region

#Region "Lookup ActivityRate4"

    ''' <summary>
    ''' Same flow as the ActivityRate1 lookup, keyed on ActivityRate4.
    ''' </summary>
    Public Async Function GetLookupByActivityRate4Async(ByVal ActivityRate4 As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then
            Me.VmList.Clear()
        End If

        Using proxy As New ProspectusItemProxy(UseMaster:=Me.UseMaster)
            With (Await proxy.ProspectusItemLookupByActivityRate4Async(ActivityRate4:=ActivityRate4))
                If .Success Then
                    For Each model In .ModelList
                        If ClearList = False Then
                            If Me.VmList.Any(Function(ctr) ctr.ID = model.ID) Then
                                Continue For
                            End If
                        End If
                        Await New ProspectusItemViewModel(Me, True, Nothing, New LKProspectusItemViewModel() With {.LKProspectusItemModel = model}, False).InitialiseDataloadAsync()
                    Next
                Else
                    Return .ToServerReplyContext
                End If
            End With
        End Using

        Return New ServerReplyContext

    End Function

#End Region

#End Region


End Class
