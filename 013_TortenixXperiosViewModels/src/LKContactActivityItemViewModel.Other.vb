Imports System.Threading

Partial Public Class LKContactActivityItemViewModel
    ''' <summary>
    ''' The item is fetched only while no model is held. An existing model is kept even when the ID
    ''' passed in belongs to a different item.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of Core.ServerReplyContext)
        If LKContactActivityItemModel Is Nothing Then
            Dim query = Await (New DataProxy.ContactActivityItemProxy).ContactActivityItemLookupItemAsync(ID)

            ' On failure, the model stays Nothing and the server's reply is returned so the caller
            ' can see why. On success, or when nothing needed loading, a new default reply is
            ' returned.
            If query.Success Then
                ' Setting the model raises a change only for LKContactActivityItemModel itself.
                ' The dependent field, label and visibility properties raise no notification of
                ' their own here.
                LKContactActivityItemModel = query.Model
            Else
                Return query.ToServerReplyContext
            End If
        End If

        Return New Core.ServerReplyContext
    End Function

End Class
