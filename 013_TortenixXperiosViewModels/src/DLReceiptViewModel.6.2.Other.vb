Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLReceiptViewModel
            ' On success, or on any reply type other than UnSuccessful, the fetched reply is
            ' discarded. A new ServerReplyContext is returned in its place, the same value as when
            ' the item was already loaded. Callers therefore cannot tell a fresh load from an
            ' existing one.
            Dim ReplyContext As ServerReplyContext = Await Me.GetItemAsync()
            'Get Item failed, Return Context.
            If ReplyContext.ReplyType = ServerReplyContext.ServerReplyTypeEnum.UnSuccessful Then
                ' Only an UnSuccessful reply is passed back unchanged, so the caller sees the
                ' server's own failure context.

End Class
