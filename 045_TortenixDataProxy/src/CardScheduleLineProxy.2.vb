' Looks up card schedule lines by one Guid field at a time, with one method per field. Each method
' turns its Guid into a "Field=value" filter and passes it, with a fixed route name and the
' UseMaster flag, to the inherited GetListAsync, returning that list reply unchanged. The methods
' share no state and can be called in any order.
Imports Tortenix.Models
Imports Tortenix.Core
Imports System.Threading.Tasks
Partial Public Class CardScheduleLineProxy
    Inherits TortenixBaseProxy

    Public Async Function GetCardScheduleLineByCardTransaction1Async(CardTransaction1 As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CardScheduleLineModel))
        ' String.Format writes the Guid in its default hyphenated form, for example
        ' "CardTransaction1=3f2504e0-4f89-11d3-9a0c-0305e82c3301"; an empty Guid is not rejected
        ' and is sent like any other value.
        Dim filter = String.Format("CardTransaction1={0}", CardTransaction1)
        ' The route text and filter key reach GetListAsync verbatim, so renaming either changes
        ' what is requested; ConfigureAwait(False) lets the continuation run off the caller's
        ' context.
        Return Await GetListAsync(Of CardScheduleLineModel)("CardScheduleLine/GetCardScheduleLineByCardTransaction1Async", filter, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetCardScheduleLineByCardTransaction2Async(CardTransaction2 As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CardScheduleLineModel))
        Dim filter = String.Format("CardTransaction2={0}", CardTransaction2)
        Return Await GetListAsync(Of CardScheduleLineModel)("CardScheduleLine/GetCardScheduleLineByCardTransaction2Async", filter, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetCardScheduleLineByCardTransaction3Async(CardTransaction3 As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CardScheduleLineModel))
        Dim filter = String.Format("CardTransaction3={0}", CardTransaction3)
        Return Await GetListAsync(Of CardScheduleLineModel)("CardScheduleLine/GetCardScheduleLineByCardTransaction3Async", filter, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetCardScheduleLineByCardTransaction4Async(CardTransaction4 As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CardScheduleLineModel))
        Dim filter = String.Format("CardTransaction4={0}", CardTransaction4)
        Return Await GetListAsync(Of CardScheduleLineModel)("CardScheduleLine/GetCardScheduleLineByCardTransaction4Async", filter, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Same steps as the numbered lookups, but the filter key is the notice-email field.
    ''' </summary>
    Public Async Function GetCardScheduleLineByCardTransactionNoticeEmailAsync(CardTransactionNoticeEmail As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CardScheduleLineModel))
        Dim filter = String.Format("CardTransactionNoticeEmail={0}", CardTransactionNoticeEmail)
        Return Await GetListAsync(Of CardScheduleLineModel)("CardScheduleLine/GetCardScheduleLineByCardTransactionNoticeEmailAsync", filter, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetCardScheduleLineByCardTransaction1FailedEmailAsync(CardTransaction1FailedEmail As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CardScheduleLineModel))
        Dim filter = String.Format("CardTransaction1FailedEmail={0}", CardTransaction1FailedEmail)
        ' A new lookup copies this pattern, keeping the route name and filter key in step with the
        ' method name.
        Return Await GetListAsync(Of CardScheduleLineModel)("CardScheduleLine/GetCardScheduleLineByCardTransaction1FailedEmailAsync", filter, UseMaster).ConfigureAwait(False)
    End Function

End Class
