' Builds single-field list queries for card schedule lines and sends them through the inherited
' GetListAsync, and sends model updates through the inherited UpdateAsync. Each Get method formats
' one name=value query string and passes UseMaster through unchanged. The update clears the
' model's tracked changes only after the server reports success.
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class CardScheduleLineProxy
    Inherits TortenixBaseProxy

#Region "Get Methods"
    Public Async Function GetCardScheduleLineByCardTransaction2FailedEmailAsync(CardTransaction2FailedEmail As System.Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CardScheduleLineModel))
        ' String.Format writes the Guid in its default hyphenated form, such as
        ' name=00000000-0000-0000-0000-000000000000.
        Dim query As String = String.Format("CardTransaction2FailedEmail={0}", CardTransaction2FailedEmail)
        ' The route names the server action, and the query string is passed as built, with no
        ' extra encoding added here.
        Return Await GetListAsync(Of CardScheduleLineModel)("CardScheduleLine/GetCardScheduleLineByCardTransaction2FailedEmailAsync", query, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetCardScheduleLineByCardTransaction3FailedEmailAsync(CardTransaction3FailedEmail As System.Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CardScheduleLineModel))
        Dim query As String = String.Format("CardTransaction3FailedEmail={0}", CardTransaction3FailedEmail)
        Return Await GetListAsync(Of CardScheduleLineModel)("CardScheduleLine/GetCardScheduleLineByCardTransaction3FailedEmailAsync", query, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetCardScheduleLineByCardTransaction4FailedEmailAsync(CardTransaction4FailedEmail As System.Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CardScheduleLineModel))
        Dim query As String = String.Format("CardTransaction4FailedEmail={0}", CardTransaction4FailedEmail)
        Return Await GetListAsync(Of CardScheduleLineModel)("CardScheduleLine/GetCardScheduleLineByCardTransaction4FailedEmailAsync", query, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetCardScheduleLineByCardTransactionSuccessEmailAsync(CardTransactionSuccessEmail As System.Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CardScheduleLineModel))
        Dim query As String = String.Format("CardTransactionSuccessEmail={0}", CardTransactionSuccessEmail)
        Return Await GetListAsync(Of CardScheduleLineModel)("CardScheduleLine/GetCardScheduleLineByCardTransactionSuccessEmailAsync", query, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetCardScheduleLineByDueDateAsync(DueDate As System.DateTime, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CardScheduleLineModel))
        ' With no format provider, the date is written using the current thread culture's default
        ' pattern, so the query text depends on that culture.
        Dim query As String = String.Format("DueDate={0}", DueDate)
        Return Await GetListAsync(Of CardScheduleLineModel)("CardScheduleLine/GetCardScheduleLineByDueDateAsync", query, UseMaster).ConfigureAwait(False)
    End Function
#End Region

    Public Async Function UpdateCardScheduleLineAsync(CardScheduleLineModel As CardScheduleLineModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        ' UseMaster is passed through unchanged, as in the Get methods.
        Dim cmd As ServerReplyContext = Await UpdateAsync("CardScheduleLine", CardScheduleLineModel, UseMaster).ConfigureAwait(False)

        ' A failed update keeps the model's pending changes, so the same model can be sent again.
        If cmd.Success Then
            CardScheduleLineModel.AcceptAllChanges()
        End If

        ' The reply is returned on failure too, so callers must check Success themselves.
        Return cmd
    End Function

End Class
