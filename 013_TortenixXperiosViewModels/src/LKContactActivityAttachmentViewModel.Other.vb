Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class LKContactActivityAttachmentViewModel
    ''' <summary>
    ''' Loads only while no model is set. A model that is already loaded is kept even when its ID
    ''' differs from the argument, so this call cannot switch to another attachment.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        If Me.LKContactActivityAttachmentModel Is Nothing Then
            Dim Proxy As New DataProxy.ContactActivityAttachmentProxy
            Dim ctx = Await Proxy.ContactActivityAttachmentLookupItemAsync(ID)
            ' On failure the model stays Nothing and the failed reply is passed back. Only a
            ' lookup that succeeds stores a model, and the setter then raises the change
            ' notification.
            If Not ctx.Success Then
                Return ctx.ToServerReplyContext
            Else
                Me.LKContactActivityAttachmentModel = ctx.Model
            End If
        End If
        ' Returned when a model was already present and when the lookup succeeded.
        Return New ServerReplyContext
    End Function

End Class
