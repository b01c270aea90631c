' Fills the collection with request-connection view models from four server lookups, each filtered
' by one Guid: gender, pupil, relationship type or hire remission. Each lookup follows the same
' path. It optionally empties VmList, opens a RequestConnectionProxy scoped by UseMaster and
' awaits the proxy's matching lookup. On failure it returns the converted reply; otherwise it
' builds and initialises one view model per returned model. With ClearList False, results are
' appended to what is already loaded and IDs already present are skipped, so several lookups can
' be merged into one list.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class RequestConnectionViewModelCollection
    Inherits ListBaseViewModelCollection(Of RequestConnectionViewModel)

#Region "Lookup functions"
    Public Async Function GetLookupByGenderAsync(Gender As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' Clearing happens before the server call, so a failed lookup leaves the list empty rather
        ' than holding the previous results.
        If ClearList Then
            Me.VmList.Clear()
        End If

        ' The proxy stays open until every returned model has been initialised, and is disposed on
        ' both the failure return and normal exit.
        Using proxy As New RequestConnectionProxy(Me.UseMaster, False)
            Dim reply = Await proxy.RequestConnectionLookupByGenderAsync(Gender)

            If Not reply.Success Then
                ' On failure the server's reply is converted and returned, and no view models are
                ' created.
                Return reply.ToServerReplyContext
            End If

            ' Models are processed one at a time, with each initialisation awaited before the
            ' next, so work follows the order of reply.ModelList.
            For Each Model In reply.ModelList

                'Only add the item if it's not already in the list....
                If Not ClearList Then
                    ' Duplicates are matched on ID only. The check scans the whole list
                    ' for every model, so the cost grows with list size times reply size.
                    If Me.VmList.Any(Function(e) e.ID = Model.ID) Then
                        Continue For
                    End If
                End If

                ' The new view model receives this collection as its first argument and wraps the
                ' returned model in an LKRequestConnectionViewModel; nothing here adds it to
                ' VmList directly.
                Await New RequestConnectionViewModel(Me, True, Nothing, New LKRequestConnectionViewModel With {.LKRequestConnectionModel = Model}, False).InitialiseDataloadAsync()
            Next
        End Using

        ' On success a fresh ServerReplyContext is returned, not the proxy's reply.
        Return New ServerReplyContext
    End Function
    ''' <summary>
    ''' Same sequence as the gender lookup, keyed on a pupil ID.
    ''' </summary>
    Public Async Function GetLookupByPupilIDAsync(PupilID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            Me.VmList.Clear()
        End If

        Using proxy As New RequestConnectionProxy(Me.UseMaster, False)
            Dim reply = Await proxy.RequestConnectionLookupByPupilIDAsync(PupilID)

            If Not reply.Success Then
                Return reply.ToServerReplyContext
            End If

            For Each Model In reply.ModelList

                'Only add the item if it's not already in the list....
                If Not ClearList Then
                    ' Duplicates are matched on ID alone, as in the gender lookup.
                    If Me.VmList.Any(Function(e) e.ID = Model.ID) Then
                        Continue For
                    End If
                End If

                Await New RequestConnectionViewModel(Me, True, Nothing, New LKRequestConnectionViewModel With {.LKRequestConnectionModel = Model}, False).InitialiseDataloadAsync()
            Next
        End Using

        Return New ServerReplyContext
    End Function
    ''' <summary>
    ''' Same sequence, keyed on a relationship type Guid.
    ''' </summary>
    Public Async Function GetLookupByRelationshipTypeAsync(RelationshipType As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            Me.VmList.Clear()
        End If

        Using proxy As New RequestConnectionProxy(Me.UseMaster, False)
            Dim reply = Await proxy.RequestConnectionLookupByRelationshipTypeAsync(RelationshipType)

            If Not reply.Success Then
                Return reply.ToServerReplyContext
            End If

            For Each Model In reply.ModelList

                'Only add the item if it's not already in the list....
                If Not ClearList Then
                    If Me.VmList.Any(Function(e) e.ID = Model.ID) Then
                        Continue For
                    End If
                End If

                Await New RequestConnectionViewModel(Me, True, Nothing, New LKRequestConnectionViewModel With {.LKRequestConnectionModel = Model}, False).InitialiseDataloadAsync()
            Next
        End Using

        Return New ServerReplyContext
    End Function
    ''' <summary>
    ''' Same sequence, keyed on a hire remission Guid; the four methods differ only in the proxy
    ''' call they make.
    ''' </summary>
    Public Async Function GetLookupByHireRemissionAsync(HireRemission As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            Me.VmList.Clear()
        End If

        Using proxy As New RequestConnectionProxy(Me.UseMaster, False)
            Dim reply = Await proxy.RequestConnectionLookupByHireRemissionAsync(HireRemission)

            If Not reply.Success Then
                Return reply.ToServerReplyContext
            End If

            For Each Model In reply.ModelList

                'Only add the item if it's not already in the list....
                If Not ClearList Then
                    If Me.VmList.Any(Function(e) e.ID = Model.ID) Then
                        Continue For
                    End If
                End If

                Await New RequestConnectionViewModel(Me, True, Nothing, New LKRequestConnectionViewModel With {.LKRequestConnectionModel = Model}, False).InitialiseDataloadAsync()
            Next
        End Using

        Return New ServerReplyContext
    End Function
#End Region

End Class
