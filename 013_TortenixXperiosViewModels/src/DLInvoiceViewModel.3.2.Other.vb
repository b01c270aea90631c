Imports Tortenix.Core
Imports Tortenix.Core.ServerReplyContext
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceViewModel

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        'trap design mode
        If Bootstrapper.IsDesignMode Then
            Return New ServerReplyContext(ReplyCode.ecOK)
        End If

        'are we already connected to a live data item - if so exit
        If ItemConnectedToDataAndNotModified Then
            Return New ServerReplyContext(ReplyCode.ecOK)
        End If

        Dim ServerReply As Tortenix.Core.ServerReplyContext = Await MyBase.GetItemAsync(IncludeDependantsMask)

        Return ServerReply
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim Reply As ServerReplyContext = Await MyBase.SaveDataAsync()
        If Reply.ReplyCode <> ReplyCode.ecOK Then Return Reply

        'Save changes in LK table
        Await UpdateLKDataAsync(CType(Me.DataProxy, DLInvoiceProxy))

        Return Reply

    End Function

End Class
