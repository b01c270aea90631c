' Loads group member lookups for one invoice line and wraps each result in a view model held by
' this collection. The four methods differ only in which Term invoice line ID they send to the
' group member proxy. Each one optionally empties VmList first, awaits the proxy lookup, and on a
' failed reply returns that reply as a ServerReplyContext. On success it builds a
' GroupMemberViewModel for each returned model and awaits that view model's data load before
' moving to the next one.
Option Strict On

Imports Tortenix.Xperios.Core

Partial Public Class GroupMemberViewModelCollection


#Region "Methods"


    ''' <summary>
    ''' Looks up by Term3InvoiceLineID. ClearList defaults to True, which replaces the current
    ''' contents; False merges new results into what is already loaded.
    ''' </summary>
    Public Async Function GetLookupByTerm3InvoiceLineIDAsync(ByVal Term3InvoiceLineID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' The clear runs before the server call, so a failed lookup with ClearList True still
        ' leaves VmList empty.
        If ClearList = True Then
            Me.VmList.Clear()
        End If

        ' The Using block disposes the proxy on every exit, including the early return on failure.
        ' UseMaster is passed through unchanged.
        Using proxy As New DataProxy.GroupMemberProxy(Me.UseMaster, False)

            Dim pagedReply As ServerLKModelListReplyContext(Of Models.LKGroupMemberModel) = Await proxy.GroupMemberLookupByTerm3InvoiceLineIDAsync(Term3InvoiceLineID)

            ' A failed reply is converted and returned straight away, and no view models are built
            ' from it.
            If pagedReply.Success = False Then
                Return pagedReply.ToServerReplyContext
            Else

                For Each iModel In pagedReply.ModelList

                    ' When merging, a model is skipped if an existing entry already has the same
                    ' LKGroupMemberViewModel.Id. For example, if VmList holds A and the reply
                    ' returns A and B, only B is wrapped. Every entry must be a
                    ' GroupMemberViewModel, or DirectCast throws.
                    If ClearList = True OrElse Me.VmList.Any(Function(x) DirectCast(x, GroupMemberViewModel).LKGroupMemberViewModel.Id = iModel.Id) = False Then

                        Dim iVM As New LKGroupMemberViewModel With {.LKGroupMemberModel = iModel}
                        ' The new view model receives this collection as its first argument and
                        ' the wrapped lookup model as its fourth.
                        Dim vm = New GroupMemberViewModel(Me, True, Nothing, iVM, False)

                        ' Loads are awaited one at a time, so with several results each load
                        ' finishes before the next view model is built.
                        Await vm.InitialiseDataloadAsync

                    End If

                Next

            End If

        End Using

        ' The success path returns a fresh reply rather than the lookup reply.
        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Follows the same steps as the Term3 method, but queries by Term4InvoiceLineID.
    ''' </summary>
    Public Async Function GetLookupByTerm4InvoiceLineIDAsync(ByVal Term4InvoiceLineID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList = True Then
            Me.VmList.Clear()
        End If

        Using proxy As New DataProxy.GroupMemberProxy(Me.UseMaster, False)

            Dim pagedReply As ServerLKModelListReplyContext(Of Models.LKGroupMemberModel) = Await proxy.GroupMemberLookupByTerm4InvoiceLineIDAsync(Term4InvoiceLineID)

            If pagedReply.Success = False Then
                Return pagedReply.ToServerReplyContext
            Else

                For Each iModel In pagedReply.ModelList

                    If ClearList = True OrElse Me.VmList.Any(Function(x) DirectCast(x, GroupMemberViewModel).LKGroupMemberViewModel.Id = iModel.Id) = False Then

                        Dim iVM As New LKGroupMemberViewModel With {.LKGroupMemberModel = iModel}
                        Dim vm = New GroupMemberViewModel(Me, True, Nothing, iVM, False)

                        Await vm.InitialiseDataloadAsync

                    End If

                Next

            End If

        End Using

        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Follows the same steps as the Term3 method, but queries by Term5InvoiceLineID.
    ''' </summary>
    Public Async Function GetLookupByTerm5InvoiceLineIDAsync(ByVal Term5InvoiceLineID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList = True Then
            Me.VmList.Clear()
        End If

        Using proxy As New DataProxy.GroupMemberProxy(Me.UseMaster, False)

            Dim pagedReply As ServerLKModelListReplyContext(Of Models.LKGroupMemberModel) = Await proxy.GroupMemberLookupByTerm5InvoiceLineIDAsync(Term5InvoiceLineID)

            If pagedReply.Success = False Then
                Return pagedReply.ToServerReplyContext
            Else

                For Each iModel In pagedReply.ModelList

                    If ClearList = True OrElse Me.VmList.Any(Function(x) DirectCast(x, GroupMemberViewModel).LKGroupMemberViewModel.Id = iModel.Id) = False Then

                        Dim iVM As New LKGroupMemberViewModel With {.LKGroupMemberModel = iModel}
                        Dim vm = New GroupMemberViewModel(Me, True, Nothing, iVM, False)

                        Await vm.InitialiseDataloadAsync

                    End If

                Next

            End If

        End Using

        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Follows the same steps as the Term3 method, but queries by Term6InvoiceLineID.
    ''' </summary>
    Public Async Function GetLookupByTerm6InvoiceLineIDAsync(ByVal Term6InvoiceLineID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList = True Then
            Me.VmList.Clear()
        End If

        Using proxy As New DataProxy.GroupMemberProxy(Me.UseMaster, False)

            Dim pagedReply As ServerLKModelListReplyContext(Of Models.LKGroupMemberModel) = Await proxy.GroupMemberLookupByTerm6InvoiceLineIDAsync(Term6InvoiceLineID)

            If pagedReply.Success = False Then
                Return pagedReply.ToServerReplyContext
            Else

                For Each iModel In pagedReply.ModelList

                    If ClearList = True OrElse Me.VmList.Any(Function(x) DirectCast(x, GroupMemberViewModel).LKGroupMemberViewModel.Id = iModel.Id) = False Then

                        Dim iVM As New LKGroupMemberViewModel With {.LKGroupMemberModel = iModel}
                        Dim vm = New GroupMemberViewModel(Me, True, Nothing, iVM, False)

                        Await vm.InitialiseDataloadAsync

                    End If

                Next

            End If

        End Using

        Return New ServerReplyContext

    End Function


#End Region


End Class
